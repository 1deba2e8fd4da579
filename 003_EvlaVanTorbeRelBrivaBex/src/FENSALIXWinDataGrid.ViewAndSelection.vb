Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports Janus.Windows.GridEX

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid
    Implements ICCCCommandOwner
    Implements ICCCBindableControl
    Implements ICCCGridColumnCustomEditorProvider
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    Public Sub DataViewHasChanged(UpdateViewWithSortAndColumnsFromGrid As Boolean, IsCustomisedView As Boolean, _
                               EnsureAllDataRowsAreLoaded As Boolean, KeepRowSelectedIfPossible As KeepRowSelected)

        ' No data source means there is nothing to apply the view to.
        If InternalGridState = GridState.GridState1_NoDataSource_AwaitingSetDataSource Then
            Return

        Else

            ' Copying the grid's sort and columns back first stops the reapply below from
            ' discarding changes the user made in the grid.
            If UpdateViewWithSortAndColumnsFromGrid Then
                SynchroniseViewSettings()
            End If

            If IsCustomisedView Then
                MarkSelectedViewAsCustomised()
            End If

            OnApplyingDataView(New FENSALIXApplyingDataViewEventArgs(m_view, False, Nothing))

            'Step 3 - Code that controls whether columns in the DataTable DataSource should be added to the Grid
            'AddColumns must be called before SetFilter so columns that affect filter (eg Custom fields) are ready when doing setfilter
            AddColumns()

            If (Not DataTable Is Nothing) Then

                'The grid really does now have a data source (although perhaps it is empty)
                'Note: By marking now, any control validation functions will pass.
                DataValueHasBeenLoaded = True

                'Find out whether the data should be reloaded from the server when data view changes, or just filter
                'If reload, clears grid, reloads data and sets filters. If filter, just sets filters
                If AllowReloadData Then

                    ' LoadAll blocks until every row is loaded. LoadMinimal returns without
                    ' waiting.
                    If EnsureAllDataRowsAreLoaded Then
                        LoadData(LoadDataOption.LoadAll, KeepRowSelectedIfPossible)
                        WaitForDataToLoad()
                    Else
                        LoadData(LoadDataOption.LoadMinimal, KeepRowSelectedIfPossible)
                    End If

                Else
                    'Remember and restore row
                    Dim RowSelectionState As FENSALIXGridRowSelectionState = RememberSelectedRow(KeepRowSelected.ExactRow)

                    'Apply filter
                    SetFilter()

                    'NON-LOCATOR FORMS Only
                    If Not m_view.DoesFilterContainSearch() Then

                        'Reselect previous row out of filter
                        ReselectPreviousRow(RowSelectionState)
                    End If

                End If

            End If

            ' This also runs when DataTable is Nothing.
            AddColumns_CheckLoadedColumns()

            'Raise Data view changed event
            OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(True, True, True, True, True))

            'When the DataView is changed but the selected view is not left, the search is refreshed here
            RefreshSearchPanel()

        End If

    End Sub

    Public Overridable Sub SetFilter()
        Dim dv As System.Data.DataView

        ' If the form is disposed, or the grid or its root table is missing, this returns without
        ' changing any filter.
        If (form_GetIsDisposed()) Then
            Return
        ElseIf m_DataGrid Is Nothing Then
            Return
        ElseIf (m_DataGrid.RootTable Is Nothing) Then
            Return
        Else

            'The RootTable has a format condition when in an Add record state
            m_DataGrid.RootTable.FormatConditions.Clear()

            dv = New System.Data.DataView(DataTable)

            Dim objSQLWriter As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET()
            Dim strOrderBy As String

            strOrderBy = objSQLWriter.BuildOrderByClause(m_view, False, True, Nothing, Nothing)
            ' When reloading is allowed, only the sort is applied here and the row filter of the
            ' new DataView stays empty.
            If (Not AllowReloadData) Then
                Dim strWhere As String

                strWhere = objSQLWriter.BuildWhereClause(m_view, False, True, Nothing, False)

                'Order by score if search is enabled in this view
                If (m_view.DoesFilterContainSearch) Then

                    'Ensure Search column is updated with the latest score
                    m_table.UpdateSearchScore(m_view)

                    'Make sure score column can not be set to null 
                    If (Len(strWhere) > 0) Then
                        strWhere = strWhere & " AND "
                    End If
                    ' For example, "Status = 1" becomes "Status = 1 AND <score column> > <minimum
                    ' score>", so rows at or below the minimum score are hidden.
                    strWhere = strWhere + FENSALIXDataTable.SearchScoreColumnName & " > " & FENSALIXDataTable.SearchMinimumScore

                    If (Len(strOrderBy) > 0) Then
                        strOrderBy = "," & strOrderBy
                    End If
                    ' The score column leads the sort and the view's own order follows. For
                    ' example, "Name ASC" becomes "<score column> DESC ,Name ASC".
                    strOrderBy = FENSALIXDataTable.SearchScoreColumnName & " DESC " + strOrderBy

                End If

                Try
                    dv.RowFilter = strWhere
                Catch ex As Exception
                    Throw

                End Try

            End If
            dv.Sort = strOrderBy

            'Make sure grid DataSource is a DataView on the current table
            Dim dvo As System.Data.DataView = TryCast(m_DataGrid.DataSource, System.Data.DataView)

            'If we are keeping the current columns & other settings, only refresh if the datatable or sort/filter has changed
            If dvo IsNot Nothing AndAlso dvo.Table Is DataTable AndAlso dvo.RowFilter = dv.RowFilter AndAlso dvo.Sort = dv.Sort Then
                m_DataGrid.Refresh()
            Else

                'Set the datasource of the grid to this view
                'This also remembers and restores the selected row and current column
                Dim RowSelectionState As FENSALIXGridRowSelectionState = RememberSelectedRow(KeepRowSelected.ExactRow)

                m_DataGrid.SetDataBinding(dv, "")

                ReselectPreviousRow(RowSelectionState)

            End If

            'We want to set the grid back to the start when searching
            'However we want to maintain the scroll position during normal operation as a user is likely changing a data item not searching 
            If (Not AllowReloadData AndAlso m_view.DoesFilterContainSearch AndAlso m_DataGrid.Row > 0) Then
                m_DataGrid.Row = 0
            End If

            AddFormatConditions()

            If (Not m_view Is Nothing AndAlso m_view.HasUserFilter) Then
                DataViewPickerControl.DisplayIsFiltered = True
            Else
                DataViewPickerControl.DisplayIsFiltered = False
            End If

            If (ViewSettingsCommand.GetIsVisible) Then
                DataViewPickerControlInitialise(m_table, m_view, Me)
            End If
            SetUpControls(True)
            SizeColumnstoFitGridIfNeeded(Nothing)

        End If
    End Sub

#Region "Selection of rows"

    <Browsable(False)>
    Public ReadOnly Property SelectedRow() As FENSALIXDataRow Implements ICCCDataGrid.SelectedRow
        Get
            ' A negative Row means there is no current row.
            If (m_DataGrid Is Nothing OrElse m_DataGrid.Row < 0) Then
                Return Nothing
            Else
                Return TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(m_DataGrid.GetRow()), FENSALIXDataRow)
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectedRows() As FENSALIXDataRow() Implements ICCCDataGrid.SelectedRows
        Get
            If (Not m_DataGrid Is Nothing AndAlso AreAnyRecordsSelected) Then
                Dim Rows As DataRow()
                Rows = FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(m_DataGrid.SelectedItems)

                Dim FENSALIXRows(Rows.Length - 1) As FENSALIXDataRow
                ' Array.CopyTo casts each element and throws InvalidCastException if a selected
                ' row is not a FENSALIXDataRow.
                Rows.CopyTo(FENSALIXRows, 0)
                Return FENSALIXRows
            Else
                ' An empty array is returned rather than Nothing, so callers can loop without a
                ' null check.
                Return New FENSALIXDataRow() {}
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property AllRows() As FENSALIXDataRow()
        Get
            If (Not m_DataGrid Is Nothing AndAlso RecordCount > 0) Then
                Dim Rows As DataRow()
                Rows = FENSALIXJanusGridExLibrary.GetDataRowsFromRowCollection(m_DataGrid.GetRows)

                Dim FENSALIXRows(Rows.Length - 1) As FENSALIXDataRow
                Rows.CopyTo(FENSALIXRows, 0)
                Return FENSALIXRows
            Else
                Return New FENSALIXDataRow() {}
            End If
        End Get
    End Property

    Public Overridable Sub SelectAllRows()
        Dim swWholeProcedure As Stopwatch = Stopwatch.StartNew()


        Try


            ' This flag is true only while SelectAllRows runs. The Finally block always clears it.
            m_blnIsSelectingItemsInGrid = True
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the possibly long load and selection.
            System.Windows.Forms.Application.DoEvents()


            ' All rows must be loaded first. Otherwise only the rows fetched so far would be
            ' selected.
            If (EnsureAllDataLoaded()) Then

                'Selecting the rows directly keeps this fast for thousands of records
                m_DataGrid.SuspendLayout()

                If (Not m_DataGrid Is Nothing AndAlso m_AllowSelectAll AndAlso m_AllowMultiSelect) Then
                    m_DataGrid.SelectedItems.Clear()
                    For i As Integer = 0 To m_DataGrid.RowCount - 1
                        m_DataGrid.SelectedItems.Add(i)

                    Next
                End If
                m_DataGrid.ResumeLayout(True)

            End If

        Catch
            Throw

        Finally
            m_blnIsSelectingItemsInGrid = False
            Me.Cursor = Cursors.Default

            MyBase.Select()
            ' SelectionChanged is raised once here after the loop, and also when the load fails or
            ' nothing was selected.
            DataGrid_SelectionChanged(m_DataGrid, New EventArgs)

            System.Windows.Forms.Application.DoEvents()

        End Try

        ' This trace is skipped when an exception is rethrown.
        FENSALIXTrace.TraceMessage("Done select all rows", swWholeProcedure)
    End Sub

    Public Overridable Sub SelectAllRowsWithPrompt()
        ' More than 250 records asks for confirmation, and declining selects nothing. 250 or fewer
        ' are selected without asking.
        If (Me.RecordCount > 250) Then
            If (FENSALIXMessagePresentation.ShowAskQuestion("Are you sure you want to select all " & Me.RecordCount.ToString & " records?" & vbNewLine & "NOTE: This operation may take a long time.", "Confirm Select All", Me.FindForm(), Me)) Then
                SelectAllRows()
            End If
        Else
            SelectAllRows()
        End If
    End Sub

    Public Overridable Sub MoveToNearestRow(RowNumber As Integer) Implements ICCCDataGrid.MoveToNearestRow
        If (Not m_DataGrid Is Nothing) Then
            FENSALIXJanusGridExLibrary.MoveToNearestRow(m_DataGrid, RowNumber)
        End If
    End Sub

#End Region

    Public Overrides Sub Refresh()

        If m_DataGrid IsNot Nothing Then
            With m_DataGrid

                ' The toggle happens only when the grid is already enabled, so a disabled grid
                ' stays disabled.
                If .Enabled Then
                    .Enabled = False
                    .Enabled = True
                End If

                'Only format the rows that are visible
                If .Enabled AndAlso .RecordCount > 0 Then
                    ' Errors while formatting rows are swallowed so the base refresh and repaint
                    ' below still run.
                    Try
                        For i As Integer = .FirstRow To .LastVisibleRow(True)
                            Dim gGridRow = .GetRow(i)
                            If gGridRow IsNot Nothing Then
                                gGridRow.Format()
                            End If
                        Next
                    Catch ex As Exception
                        ' Ignore issues getting grid rows
                    End Try
                End If

                MyBase.Refresh()
                Me.Invalidate(True)
                Me.Update()

            End With
        End If
    End Sub

#Region "Synchronisation - Grid to View"

    Public Sub SynchroniseViewSettings()
        SynchroniseViewSettings(True, True, True)
    End Sub

    'Overloaded form of SynchroniseViewSettings. Use this form if you want to copy columns and/or sort order and/or column widths separately
    Public Overridable Sub SynchroniseViewSettings(ByVal CopySortOrders As Boolean, ByVal CopyColumns As Boolean, ByVal CopyColumnWidths As Boolean)

        If Me.m_DataGrid IsNot Nothing Then

            'Copies the sort orders from the control to the m_view
            If CopySortOrders Then
                ' The view's sort orders are cleared only when the grid has sort keys. If the grid
                ' has none, the view keeps its existing sort.
                If Me.m_DataGrid.RootTable.SortKeys.Count > 0 Then
                    m_view.SortOrders.Clear()

                    Dim oSortColumn As Janus.Windows.GridEX.GridEXSortKey
                    For Each oSortColumn In Me.m_DataGrid.RootTable.SortKeys

                        ' The score column is never saved to the view's sort orders, so search
                        ' ranking does not become part of a saved view.
                        If oSortColumn.Column.Key <> FENSALIXDataTable.SearchScoreColumnName Then
                            If oSortColumn.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                                m_view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, oSortColumn.Column.Key, True)
                            Else
                                m_view.SortOrders.SetColumnSortOrder(SortDirection.Descending, oSortColumn.Column.Key, True)
                            End If
                        End If

                    Next
                End If
            End If

            If CopyColumns Then

                Dim i As Integer
                Dim GroupColumnCount As Short = 0
                For i = 0 To Me.m_DataGrid.RootTable.Groups.Count - 1
                    Dim oGroup As FENSALIXJanusGridExGroup = TryCast(Me.m_DataGrid.RootTable.Groups(i), FENSALIXJanusGridExGroup)

                    If oGroup IsNot Nothing Then

                        'If MultiColumn grouping, the below is run for each Column
                        If oGroup.Column Is Nothing Then
                            For Each GridColumn As Janus.Windows.GridEX.GridEXColumn In oGroup.CustomGroup.CompositeColumns
                                Dim sColumnKey As String = GridColumn.Key
                                Dim ViewColumn As FENSALIX_DataView_ColumnRow = m_view.Columns.FindByDataViewColumnName(sColumnKey)
                                If ViewColumn IsNot Nothing Then
                                    ViewColumn.DataViewColumnOrder = CShort(oGroup.Index)
                                    GroupColumnCount += 1S
                                End If
                            Next
                        Else
                            Dim sColumnKey As String = oGroup.Column.Key
                            Dim ViewColumn As FENSALIX_DataView_ColumnRow = m_view.Columns.FindByDataViewColumnName(sColumnKey)
                            If ViewColumn IsNot Nothing Then
                                ViewColumn.DataViewColumnOrder = CShort(oGroup.Index)
                                GroupColumnCount += 1S
                            End If
                        End If

                    End If
                Next

                'This syncronises the banded columns state (order and colwidth) from the janus grid to the dataview table
                'The sort order information in the dataview table is also brought back (by the loop setting the sort keys above)
                Dim oColumn As Janus.Windows.GridEX.GridEXColumn
                For Each oColumn In Me.m_DataGrid.RootTable.Columns

                    Dim ColumnViewRow As FENSALIX_DataView_ColumnRow = m_view.Columns.FindByDataViewColumnName(oColumn.Key)
                    If ColumnViewRow IsNot Nothing Then
                        If ColumnViewRow.IsVisible.Value AndAlso oColumn.Visible Then

                            ' Grouped columns come first in the order. For example, with 2 grouped
                            ' columns, a visible column at grid position 0 gets order 2.
                            ColumnViewRow.DataViewColumnOrder = CShort(oColumn.Position) + GroupColumnCount

                            'We only want to copy changed column widths for columns which are visible, otherwise the column is
                            'sized to 0 and re-opened.
                            If CopyColumnWidths Then
                                ColumnViewRow.ColumnWidth = oColumn.Width
                            End If
                        End If
                    End If
                Next

                'If grid was Customised, add all loaded Columns in the underlying DataTable
                If Me.AllowReloadData = False AndAlso Me.m_table IsNot Nothing Then

                    Dim oColumn2 As DataColumn
                    For Each oColumn2 In Me.m_table.Columns

                        ' The type must match exactly, so columns of classes derived from
                        ' FENSALIXDataColumn are not added.
                        If oColumn2.GetType Is GetType(FENSALIXDataColumn) Then
                            If (CType(oColumn2, FENSALIXDataColumn).IsColumnLoaded) Then
                                m_view.Columns.EnsureColumnIsSelected(False, False, oColumn2)

                            End If

                        End If
                    Next
                End If

            End If
        End If

    End Sub
#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim swWholeProcedure As Stopwatch = Stopwatch.StartNew()

        MyBase.OnLoad(e)

        'Sorted out here so that the Grid Default Color property is considered
        SortOutBackColour()

        ' The form is looked up once. The handler is attached only when the form implements
        ' ICCCDataEntryForm.
        If (m_Form Is Nothing) Then
            m_Form = TryCast(FindForm(), ICCCDataEntryForm)
            If (Not m_Form Is Nothing) Then
                AddHandler m_Form.FormDataRowChanged, AddressOf m_Form_FormDataRowChanged
            End If
        End If

        FENSALIXTrace.TraceMessage("Loading control '{0}'", swWholeProcedure, Me.Name)

        Dim objDragDropHandler As CCCbaseDragDropHandler = OnCreateDragDropHandler()
        If (Not objDragDropHandler Is Nothing) Then
            objDragDropHandler.Initialise(Me)
        End If

    End Sub

    Public Function GetView(ByVal table As FENSALIXDataTable) As FENSALIXDataViewDataSet
        'WARNING: If you change this function you must also change the function with the same name in the 
        'FENSALIXWinSecondaryTable control in an identical manner.

        'The active view is always returned even if different to the underlying table.
        If (m_view IsNot Nothing) AndAlso (m_view.GetMainDataViewRow.DataSourceID = table.DataSourceID) Then
            Return m_view
        Else
            Return FENSALIXDataViewDataSet.CreateDataView(table)
        End If

    End Function

    Public Function GetViewDefault(ByVal table As FENSALIXDataTable) As FENSALIXDataViewDataSet
        If (m_view IsNot Nothing) AndAlso (m_view.GetMainDataViewRow.DataSourceID = table.DataSourceID) Then
            Return m_view
        Else
            Return FENSALIXDataViewDataSet.CreateDataViewDefault(table)
        End If
    End Function

    Public Function GetHasBeenInitialised() As Boolean
        Return (Not m_table Is Nothing)
    End Function

    Public Function GetHasBeenInitialised(ByVal table As FENSALIXDataTable) As Boolean
        ' The table is matched by type, not by instance.
        If (Not m_table Is Nothing) AndAlso m_table.GetType() Is table.GetType() Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetNeedsToBeInitialised() As Boolean
        Return (m_table Is Nothing)
    End Function

    'Used by FENSALIXItemFieldsGrid to check whether this grid is on our propertiesTable before we load the grid.
    Public Function GetNeedsToBeInitialised(ByVal table As FENSALIXDataTable) As Boolean
        If (Not m_table Is Nothing) AndAlso m_table.GetType() Is table.GetType() Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function GetDataSourceID() As Guid

        ' The view's data source takes precedence over the table's. With neither set, the default
        ' Guid is returned.
        If (Not m_view Is Nothing) Then
            Return m_view.GetMainDataViewRow.DataSourceID.Value
        ElseIf (Not m_table Is Nothing) Then
            Return m_table.DataSourceID
        End If

    End Function


    'Track the current state of the Janus grid, to ensure that steps occur in the correct order,
    'and that actions (eg clearing grid) can occur if required depending on the state.
    Private Property InternalGridState() As GridState
        Get
            Return m_InternalGridState
        End Get
        Set(ByVal Value As GridState)
            m_InternalGridState = Value
        End Set
    End Property

    'Clear the grid of its contents, and its datasources
    Public Sub ClearGrid()
        If Not m_DataGrid Is Nothing Then
            m_DataGrid.SetDataBinding(Nothing, "")
        ElseIf Not DataViewPickerControl Is Nothing Then
            DataViewPickerControl.Initialise(Nothing, Nothing, Nothing)
        End If

        m_view = Nothing
        m_table = Nothing
        InternalGridState = GridState.GridState1_NoDataSource_AwaitingSetDataSource
        SetUpControls(True)

        ClearGridColumnCustomEditors()

        ' Unlike SetDataSourceCore, this cancels the worker without waiting for it to stop.
        If DataLoadWorker.IsBusy Then
            m_blnIsLoadingGrid = False

            'Kill the background data worker
            DataLoadWorker.CancelAsync()
            System.Windows.Forms.Application.DoEvents()

        End If

    End Sub

    Protected Overridable Sub ClearGridColumnCustomEditors()
        ' Each editor is disposed before the list is cleared, so no disposed editor stays
        ' reachable from the list.
        For Each oItem As FENSALIXGridColumnCustomEditor In m_lstCustomEditors
            oItem.Dispose()
        Next

        m_lstCustomEditors.Clear()

    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <DefaultValue(CType(Nothing, Object))>
    Public Property AutoFindColumn() As FENSALIXDataColumn
        Get
            Return m_AutoFindColumn
        End Get
        Set(ByVal Value As FENSALIXDataColumn)
            m_AutoFindColumn = Value
        End Set
    End Property


    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable, ByVal View As FENSALIXDataViewDataSet, ByVal LoadNow As Boolean)

        'If e.g. we are re-setting the same DT/DV on the same datatable, then don't reset the view.
        'If not, then clear out all existing views etc.
        If m_table IsNot Nothing AndAlso Table IsNot Nothing AndAlso m_table.GetType Is Table.GetType AndAlso m_view Is View Then
            m_table = Table
            SetDataAsNeedsReloading(LoadNow)   'Mark the data as needing reloading

        Else
            'Clear out the grid and start again
            If Not m_table Is Nothing Then
                ClearGrid()
            End If

            SetDataSourceCore(Table, View, LoadNow)

        End If

    End Sub

    Public Sub SetDataSourceCore(ByVal Table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal LoadNow As Boolean)

        FENSALIXCheck.CheckNotNothing(Table, "Table")
        FENSALIXCheck.CheckNotNothing(view, "view")
        ' The supplied view is checked because it could be different from the derived object that is based off
        ' this datagrid object.
        view.RunChecks(Table.DataSourceID)       ' Performs the data comparison checks
        ' SetDataSource(Table, view, AutoFindColumn) assigns the property before reaching this
        ' check. On the path that keeps the same table type and view instance, this method is not
        ' called, so the check is skipped there.
        FENSALIXCheck.CheckCondition(AutoFindColumn Is Nothing OrElse AutoFindColumn.Table.DataSourceID = Table.DataSourceID, "If AutoFindColumn is specified it must be from the same table passed into this method in the ""Table"" parameter")
        ' Any previous data load is killed off
        SyncLock (m_lockobject)
            ' A single DoEvents gives a load that is about to finish the chance to complete. Only
            ' a load still busy after that is cancelled.
            If (DataLoadWorker.IsBusy) Then
                System.Windows.Forms.Application.DoEvents()
                If (DataLoadWorker.IsBusy) Then
                    'Kill the background data worker
                    DataLoadWorker.CancelAsync()

                    ' This loop pumps messages until the worker stops, so its completion handlers
                    ' can run on the UI thread before m_table and m_view are replaced. If the
                    ' worker never acknowledges the cancel, this loop never exits.
                    While (DataLoadWorker.IsBusy)
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    FENSALIXCheck.DeveloperWarning("Cancelled previous load of data (Multiple successive calls to FENSALIXWinDataGrid.LoadData or FENSALIXWinDataGrid.SetDataSource)")
                End If

            End If

            ' m_table is assigned before the view is touched, and m_view only after
            ' EnsureAllReferencedColumnsAreAdded has run on it.
            m_table = Table

            'This line makes sure any called columns are added to the select statement on
            'the Database in order to be able to be updated by the script processing - DO NOT REMOVE
            view.EnsureAllReferencedColumnsAreAdded(Nothing)
            m_view = view

            UpdateViewFilterIsADONET()

            ' Stores the view in the db
            StoreDataViewAsSystemView()

            ' The state must be GridState2 before EnsureGridIsSetup, which works from this state.
            InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid

            'Ensures the logic of the load process DOES NOT depend on whether the janus grid is on screen or not
            EnsureGridIsSetup(LoadNow)

        End SyncLock

    End Sub

    Protected Overridable Sub PickupDefaultView()
        Dim DefaultView As FENSALIXDataViewDataSet = Nothing
        Dim dr As FENSALIX_DataViewRow = Nothing

        Try

            Dim ContextName As String = GetContextName()
            If (Not m_view Is Nothing AndAlso Len(ContextName) > 0) Then
                ' The flag is set before the lookup, so a default view that fails to load is not
                ' retried through this flag.
                HasDefaultViewBeenChecked = True

                Dim ViewID As System.Guid = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
                Dim IsFixedDefaultView As Boolean = False
                If GetShouldUseDefaultViews() Then

                    Dim ReportID As System.Guid? = m_view.GetMainDataViewRow.ReportID
                    'GetScreensAndContextNamesForDataViewList allows altering the form name that a view is loaded for.
                    'It overrides the usual formcode.formname.contextname listing
                    Dim DefaultViewRow As FENSALIX_DataViewRow = FENSALIXDataViewDataSet.GetDefaultDataView(GetDataSourceID, ReportID, GetScreensAndContextNamesForDataViewList, "", Nothing)

                    If (Not DefaultViewRow Is Nothing) Then
                        IsFixedDefaultView = DefaultViewRow.IsFixedDefaultView.GetValueOrDefault()
                        ViewID = DefaultViewRow.DataViewID.GetValueOrDefault()
                    End If
                End If

                ' With no default row, or when default views are not used, ViewID stays at
                ' uidDEFAULTSYSTEM. Then nothing is imported and view editing is not locked.
                If Not (ViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM) Then

                    DefaultView = FENSALIXDataViewDataSet.LoadDataView(ViewID, Nothing)
                    If (Not DefaultView Is Nothing) Then
                        dr = DefaultView.GetMainDataViewRow
                        m_view.ImportUserView(DefaultView, dr.IncludesFilter.GetValueOrDefault(), dr.IncludesCriteria.GetValueOrDefault(), dr.IncludesSortOrder.GetValueOrDefault(), dr.IncludesColumns.GetValueOrDefault(), dr.IncludesConditionalFormatting.GetValueOrDefault(), IsFixedDefaultView)

                    End If

                    ' AcceptChanges marks the imported settings as unchanged in the DataSet. It
                    ' also runs when the view could not be loaded.
                    m_view.AcceptChanges()

                    OnApplyingDataView(New FENSALIXApplyingDataViewEventArgs(m_view, True, DefaultView))

                    'Lock the default view if the IsFixedDefaultView is set and the user doesnt have right permission.
                    Dim blnAllowUserToChangeView As Boolean = Not IsFixedDefaultView
                    ' A user with the ManageDefaultViews permission may still change a fixed view,
                    ' and is told so.
                    If Not blnAllowUserToChangeView AndAlso FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "ManageDefaultViews", "Allow", "Action", True) Then
                        blnAllowUserToChangeView = True
                        If (Not DefaultView Is Nothing) Then
                            FENSALIXMessagePresentation.ShowMessage("This Default View (" & DefaultView.View.GetMainDataViewRow.DataViewName & ") has been flagged as being fixed so Users wouldn't usually be allowed to change this view." + vbNewLine + _
                                                        "NOTE: You have the 'ManageDefaultViews', 'Allow', 'Action' permission so you will be allowed to change views.", "View Editing Allowed", BrivaBexLibrary.MainForm, Nothing, MessageIconType.InfoMessage, MessageType.PersistantMessage)
                        End If

                    End If

                    DataViewPickerControl.SelectingViewsIsEnabled = blnAllowUserToChangeView
                    ViewSettingsCommand.SelectingViewsIsEnabled = blnAllowUserToChangeView

                    ' Column and formatting changes are only switched off here. This method never
                    ' switches them back on.
                    If Not blnAllowUserToChangeView Then
                        ViewSettingsCommand.AllowChangeColumns = False
                        ViewSettingsCommand.AllowConditionalFormatting = False
                    End If
                End If


            End If

        Catch ex As Exception
            Dim Msg As String = ex.Message

            If (Not dr Is Nothing) Then
                Msg = Msg & vbNewLine & "From Data View flagged as Default: " & dr.DataViewName
            End If
            FENSALIXMessagePresentation.ShowExceptionMessage(New FENSALIXInvalidDataViewException(Msg, ex), FindForm(), Me)


        End Try
    End Sub

    Protected Overridable Sub CheckDataView(ByVal View As FENSALIXDataViewDataSet)
        Dim objBrokenRulesList As FENSALIXBrokenRulesList = View.Validate(True)
        ' Warnings are allowed. Only broken rules raise the exception.
        If (objBrokenRulesList.IsAllValidAllowWarnings = False) Then
            Throw New FENSALIXInvalidDataViewException("The data view is not valid:" & objBrokenRulesList.GetBrokenRulesText)
        End If
    End Sub

    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable)

        FENSALIXCheck.CheckNotNothing(Table, "Table")
        ' This overload always uses a new default view and does not load the data immediately.
        Dim Defaultview As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)

        SetDataSource(Table, Defaultview)
    End Sub

    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal AutoFindColumn As FENSALIXDataColumn)

        Me.AutoFindColumn = AutoFindColumn
        SetDataSource(Table, view, False)
    End Sub

    'Overload that sets the three values that define how to display a self reference datatable on a datagrid.
    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal SelfReferenceIDColumn As FENSALIXDataColumn, ByVal SelfReferenceParentIDColumn As FENSALIXDataColumn, ByVal OptionalSelfReferenceColumnToExpandFrom As FENSALIXDataColumn)
        ' These are set before SetDataSource so the setup that follows can use them.
        Me.SelfReferenceIDColumn = SelfReferenceIDColumn
        Me.SelfReferenceParentIDColumn = SelfReferenceParentIDColumn
        Me.SelfReferenceColumnToExpandFrom = OptionalSelfReferenceColumnToExpandFrom
        SetDataSource(Table, view, False)
    End Sub

    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet)
        SetDataSource(Table, view, False)
    End Sub

End Class
