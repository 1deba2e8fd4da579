Option Explicit On
Option Strict On

Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading
Imports Janus.Data
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl


#Region " Members "

#End Region

#Region "Data Members"
    'Information such as where the row selection was up to before the view was changed.
    'Set to Nothing at all other times.

#End Region

#Region " SetDataSource "
    'ADO.NET BIT. Tart up a FENSALIXDataTable and FENSALIXDataViewDataSet without
    '             saving any data in the database.
    ''' <summary>This method is provided so data can be shown in the datagrid when data has
    ''' been created at runtime from a datasource other than a FENSALIX DataTable and DataView, 
    ''' or when saving of data in the database is to be optional.</summary>
    Public Sub SetDataSourceForReport(ByVal ReportTable As FENSALIXReportDataTable, _
                                      ByVal DataSourceDataView As FENSALIXDataViewDataSet, _
                                      ByVal ReportDataView As FENSALIXDataViewDataSet)


        ' method parameters
        FENSALIXCheck.CheckNotNothing(ReportTable, "ReportTable")
        FENSALIXCheck.CheckNotNothing(DataSourceDataView, "DataSourceDataView")
        FENSALIXCheck.CheckNotNothing(ReportDataView, "ReportDataView")


        '  calculated columns depend on the data source, so set this to nothing
        m_AutoFindColumn = Nothing

        'check dataviews match datasource
        If GetDataSourceID() <> Guid.Empty Then
            DataSourceDataView.RunChecks(GetDataSourceID())
            ReportDataView.RunChecks(GetDataSourceID())
        End If

        ' A data source view has no ReportID and a report view has one. Both must share the
        ' DataSourceID of ReportTable.
        If DataSourceDataView IsNot Nothing Then
            FENSALIXCheck.CheckCondition(ReportTable.DataSourceID.Equals(DataSourceDataView.GetMainDataViewRow.DataSourceID), _
                                    "Data source for DataSourceDataView and data source for ReportTable are not the same data source")
            FENSALIXCheck.CheckCondition(DataSourceDataView.GetMainDataViewRow.ReportID Is Nothing, "DataSourceDataView is not actually a DataSourceDataView")
        End If
        If ReportDataView IsNot Nothing Then
            FENSALIXCheck.CheckCondition(ReportTable.DataSourceID.Equals(ReportDataView.GetMainDataViewRow.DataSourceID), _
                                    "Data source for ReportDataView and data source for ReportTable are not the same data source")
            FENSALIXCheck.CheckCondition(ReportDataView.GetMainDataViewRow.ReportID IsNot Nothing, "ReportDataView is not actually a ReportDataView")
        End If


        ' Uses the same lock and wait as LoadData, so a running load finishes before the table and
        ' view are replaced.
        SyncLock m_lockobject
            If Me.DataLoadWorker.IsBusy Then
                Application.DoEvents()
                If Me.DataLoadWorker.IsBusy Then
                    Me.DataLoadWorker.CancelAsync()
                    While Me.DataLoadWorker.IsBusy

                        Application.DoEvents()
                    End While
                    FENSALIXCheck.DeveloperWarning("Cancelled previous load of data (Multiple successive calls to FENSALIXWinDataGrid.LoadData or FENSALIXWinDataGrid.SetDataSource)")
                End If
            End If


            m_table = ReportTable

            If ReportDataView Is Nothing Then
                m_view = FENSALIXDataViewDataSet.CreateDataView(m_table)
            Else
                m_view = ReportDataView
            End If
            Me.UpdateViewFilterIsADONET()
            m_view.EnsureAllReferencedColumnsAreAdded(Nothing)

            Me.EditableCopyOfViewAdvancedDataSource = DataSourceDataView

            ' Moving back to state 2 makes the grid rebuild its columns for the new table.
            Me.InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid
            Me.EnsureGridIsSetup(ForceGridSetupEvenIfGridNotVisible:=False)

        End SyncLock


    End Sub


    ''' <summary>
    ''' The size setting is written before the copy so the default view carries it. AcceptChanges
    ''' makes the stored default report no unsaved changes.
    ''' </summary>
    Protected Overridable Sub StoreDataViewAsSystemView()
        Me.m_view.GetMainDataViewRow.ShouldSizeColumnstoFitGrid = Me.m_blnSizeColumnstoFitGrid
        Me.m_ViewDefault = m_view.Copy()
        Me.m_ViewDefault.RemoveAllNonUserExpressions()
        ' Every system default view carries this fixed ID.
        Me.m_ViewDefault.GetMainDataViewRow.DataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
        Me.m_ViewDefault.AcceptChanges() 'so DataSet.HasChanges returns False
    End Sub
    Private Sub CheckHasDataSource()
        FENSALIXCheck.CheckNotNothing(DataTable, "Table (SetDataSource has not been run)")
        FENSALIXCheck.CheckNotNothing(DataView, "DataViewDataSet (SetDataSource has not been run)")
    End Sub
    Private ReadOnly Property HasDataSourceBeenSet() As Boolean
        Get
            Return Me.DataTable IsNot Nothing AndAlso Me.DataView IsNot Nothing
        End Get
    End Property
#End Region

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DataTable() As TorbeRel.VallaDor.CCCDataTable Implements ICCCDataGrid.DataTable
        Get
            Return Me.m_table
        End Get
    End Property

    ''' <summary>
    ''' The grid's table where it holds one of the caller's type, else a new one of that type, which
    ''' the caller sets up and hands back through SetDataSource.
    ''' </summary>
    Public Function GetTable(Of T As TorbeRel.VallaDor.CCCDataTable)() As T
        Dim tbl As T = TryCast(Me.m_table, T)
        If tbl Is Nothing Then tbl = FENSALIXObjectFactory.CreateObject(Of T)(Me)
        Return tbl
    End Function

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property BoundDataView() As System.Data.DataView
        Get
            If Me.m_DataGrid Is Nothing Then
                Return Nothing
            End If
            Return TryCast(Me.m_DataGrid.DataSource, System.Data.DataView)
        End Get
    End Property

    <System.ComponentModel.Category("Data"), _
    System.ComponentModel.Description("Bind this directly to a BindingSource component"), _
    System.ComponentModel.DefaultValue(CObj(Nothing)), _
    System.ComponentModel.Browsable(True)> _
    Public Property DataSource() As Object
        Get
            Return m_dataSource
        End Get
        Set(value As Object)
            Me.m_dataSource = value
            ' For a BindingSource, the table is resolved in SetTableFromDataSource and refreshed
            ' on DataSourceChanged. Any other value that is not a FENSALIXDataTable sets m_table
            ' to Nothing.
            Me.bindingSource = TryCast(value, System.Windows.Forms.BindingSource)
            If bindingSource Is Nothing Then
                Me.m_table = TryCast(value, FENSALIXDataTable)
                Me.UpdateViewFilterIsADONET()
            End If
            SetTableFromDataSource()
        End Set
    End Property
    Protected Overridable Sub SetTableFromDataSource()
        If Me.bindingSource IsNot Nothing Then
            ' Accepts a BindingSource over a FENSALIXDataTable, or over a DataView whose Table is
            ' one. Anything else leaves m_table unchanged.
            Dim ds As TorbeRel.VallaDor.CCCDataTable = TryCast(Me.bindingSource.DataSource, FENSALIXDataTable)
            If ds Is Nothing Then
                Dim dv As System.Data.DataView = TryCast(Me.bindingSource.DataSource, System.Data.DataView)
                If dv IsNot Nothing Then
                    ds = TryCast(dv.Table, FENSALIXDataTable)
                End If
            End If

            If ds IsNot Nothing Then
                ' Kept so the state changes below can tell a new source from the same source.
                Dim existingSourceID As System.Guid = Me.GetDataSourceID()
                Me.m_table = ds
                ' An existing view is kept. A default view is created and stored only when none
                ' exists yet.
                If Me.DataView Is Nothing Then
                    SetDataView(FENSALIXDataViewDataSet.CreateDataViewDefault(ds), True)
                End If
                Me.UpdateViewFilterIsADONET()

                'check grid state and state machine if necessary
                If ds.DataSourceID = existingSourceID AndAlso Me.InternalGridState = GridState.GridState1_NoDataSource_AwaitingSetDataSource Then
                    Me.InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid
                ElseIf ds.DataSourceID = existingSourceID AndAlso Me.InternalGridState = GridState.GridState4_Complete Then
                    Me.InternalGridState = GridState.GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData
                ElseIf ds.DataSourceID <> existingSourceID Then
                    Me.InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid
                End If
            End If
        End If

    End Sub
    Private Sub bindingSource_DataSourceChanged(sender As Object, e As EventArgs) Handles bindingSource.DataSourceChanged
        SetTableFromDataSource()
    End Sub


    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DataSet() As TorbeRel.VallaDor.FENSALIXDataSet
        Get
            Dim dt As TorbeRel.VallaDor.CCCDataTable = Me.DataTable
            If dt Is Nothing Then
                Return Nothing
            End If
            Return dt.DataSet
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DataView() As TorbeRel.VallaDor.FENSALIXDataViewDataSet Implements ICCCDataGrid.DataView
        Get
            Return Me.m_view
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DefaultDataViewDataSet() As TorbeRel.VallaDor.FENSALIXDataViewDataSet
        Get
            Return Me.m_ViewDefault
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property EditableCopyOfViewAdvancedDataSource() As TorbeRel.VallaDor.FENSALIXDataViewDataSet
        Get
            Return _EditableCopyOfViewAdvancedDataSource
        End Get
        Set(value As TorbeRel.VallaDor.FENSALIXDataViewDataSet)
            _EditableCopyOfViewAdvancedDataSource = value
        End Set
    End Property

    Public Sub SetDataView(ByVal view As FENSALIXDataViewDataSet, _
                           ByVal ShouldStoreDataViewAsSystemView As Boolean)
        FENSALIXCheck.CheckNotNothing(view, "v")

        'Checks view is in source DataSource
        If GetDataSourceID() <> Guid.Empty Then
            view.RunChecks(GetDataSourceID())
        End If

        view.EnsureAllReferencedColumnsAreAdded(Nothing)

        ' assignment
        Me.m_view = view
        Me.UpdateViewFilterIsADONET()

        If ShouldStoreDataViewAsSystemView = True Then
            Me.StoreDataViewAsSystemView()
            PickupDefaultView()
            Me.DataViewHasChanged(False, False, False, KeepRowSelected.None)
        Else
            Me.DataViewHasChanged(False, True, False, KeepRowSelected.None)
        End If
    End Sub



    Private Sub m_Form_FormDataRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'when user has entered incorrect data into a master link, reload the grid data
        Dim Query = From b As Windows.Forms.Binding In Me.DataBindings.Cast(Of Windows.Forms.Binding)() _
                    Where b.PropertyName = "MasterLinkColumnValue"

        If Query.Any Then

            Me.SetDataAsNeedsReloading()

        End If
    End Sub

    ''' <summary>Informs the Datagrid that the data needs reloading next time it is displayed.
    ''' Does not affect the selected (current) row unless HasDataBeenChanged is set to true or
    ''' the JanusGrids Filter/Sort/Grouping has been modified.</summary>
    Public Sub SetDataAsNeedsReloading()
        SetDataAsNeedsReloading(ForceGridSetupEvenIfGridNotVisible:=False)
    End Sub

    ''' <summary>Informs the Datagrid that the data needs reloading next time it is displayed.
    ''' Does not affect the selected (current) row unless HasDataBeenChanged is set to true or
    ''' the JanusGrids Filter/Sort/Grouping has been modified.</summary>
    Public Sub SetDataAsNeedsReloading(ByVal ForceGridSetupEvenIfGridNotVisible As Boolean)
        ' Nothing happens when no table has been assigned.
        If m_table IsNot Nothing Then
            'Check if a reload is actually necessary
            If m_table.AllowReloadData = True OrElse Not m_table.HasLoadedData Then
                m_table.Clear()

                If Me.InternalGridState = GridState.GridState4_Complete Then
                    'So when EnsureGridIsSetup is called again, do not attempt to refill the grid on UserControlShow, only when the grid properties have been changed
                    Me.InternalGridState = GridState.GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData
                End If
            Else
                ' Datatable exists and it has loaded data, so go back a step
                Me.InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid
            End If

            Call Me.EnsureGridIsSetup(ForceGridSetupEvenIfGridNotVisible:=ForceGridSetupEvenIfGridNotVisible)
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Please see comments in EnsureGridIsSetup if you are calling it in OnPaint - 
        'it WILL get called in a loop and internal property section must take this into account

        'Always call the procedure that ensures the grid is setup here in the OnPaint Event
        Call Me.EnsureGridIsSetup(ForceGridSetupEvenIfGridNotVisible:=True)
        MyBase.OnPaint(e)
    End Sub

    'A grid shown later (e.g. on a tab page selected after the form loaded) is set up when it shows,
    'not only when it is painted: a grid covered by its own panels may never be painted itself.
    Private Sub UserControlShow(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Call Me.EnsureGridIsSetup(ForceGridSetupEvenIfGridNotVisible:=False)
    End Sub


    ''' <summary>Ensures that the grids columns are setup when the grid is shown.
    ''' NO other code should be needed to call <see cref="SetUpJanusGrid"/> 
    ''' manually or to create the grid columns manually (from <see cref="AddColumns"/>)
    ''' </summary>
    ''' <param name="ForceGridSetupEvenIfGridNotVisible">SetupJanusGrid is normally not called unless
    ''' Me.visible is true, but when you call EnsureGridIsSetup from OnPaint, Me.Visible may be 
    ''' false but the grid you are painting is actually visible.</param>
    Public Overridable Sub EnsureGridIsSetup(ByVal ForceGridSetupEvenIfGridNotVisible As Boolean)
        'Use the reentrancy local variable to avoid the UserControlShow event calling
        'the OnPaint event, which calls UserControlShow, which calls OnPaint... etc,
        'continuously, due to the chaos caused by ForceGridSetupEvenIfGridNotVisible
        If m_blnGridIsBeingSetupNow = False Then
            m_blnGridIsBeingSetupNow = True
            Try
                ' At design time a labelled placeholder is shown in place of the grid.
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.IsDesignTime AndAlso FENSALIXEnvironmentLibrary.IsDesignTime Then
                    'Disable normal behaiour as we are in design mode & user has not dropped 
                    ' us on to a datagrid form yet.

                    Call DrawGridRectangle()
                    CallSetupCommands()
                Else

                    Call RemoveGridRectangle()

                    CallSetupCommands()

                    If Me.InternalGridState = GridState.GridState1_NoDataSource_AwaitingSetDataSource Then
                        SetUpControls(True)
                    Else
                        If Me.InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid Then
                            'Do not setup the Janusgrid until it is visible as it is slow and will at present just slow databinding
                            'down if it is setup when it is invisible i.e.
                            'a) fill the jangrid from the datasource and
                            '   a) Set the columns on the grid to be the same as the columns in the data view
                            '   b) Add default aggregates for any columns set to be so
                            '   c) Add default master link filter
                            '   d) Pick up the remembered view, if any, and apply the filter/sortkeys / conditional formatting in the view.

                            If Me.Visible = True OrElse ForceGridSetupEvenIfGridNotVisible Then


                                ' With no view yet, a default view is created and also kept as the
                                ' system default view.
                                If m_view Is Nothing Then
                                    m_view = FENSALIXDataViewDataSet.CreateDataViewDefault(Me.DataTable)
                                    UpdateViewFilterIsADONET()
                                    Me.StoreDataViewAsSystemView()
                                End If

                                ' The saved view is picked up only once, the first time the grid
                                ' is set up.
                                If Me.HasDefaultViewBeenChecked = False Then
                                    'Dont store theview again
                                    'the first time the view is shown get the current view back from disk 
                                    'and apply its filter/sortkeys to the grid.  

                                    Me.PickupDefaultView()


                                End If


                                Me.MasterChildLinkSetColumnFilter()

                                'Remember selected row, reset Janus grid once data is added to the grid,
                                'Reselect previously selected row
                                'Tries to restore the selected row to the datagrid
                                Dim oldState As FENSALIXGridRowSelectionState = RememberSelectedRow(KeepRowSelected.ExactRow)

                                ' The selection is captured before the grid is rebuilt and
                                ' restored after it, because SetupJanusGrid rebuilds the columns.
                                Call Me.SetupJanusGrid()

                                ' try to fix grid row not selected bug
                                If Me.m_DataGrid.Row > 0 Then
                                    Me.m_DataGrid.Row = 0
                                End If

                                'now the grid is setup, reset the selected row so all the correct controls show
                                ReselectPreviousRow(oldState)

                                'Then load the data.
                                'In order to find out which fields to include in the query
                                'the following properties will be examined: 
                                '   Column Datarows where they have a lookup table or aggregate or
                                '   Selects last field

                            End If
                        End If

                        ' In state 3 the grid loads only when reloads are allowed or the table has
                        ' no data yet. Otherwise the existing data is filtered and the grid is
                        ' marked complete.
                        If Me.InternalGridState = GridState.GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData Then
                            If Me.Visible = True OrElse ForceGridSetupEvenIfGridNotVisible = True Then
                                If AllowReloadData OrElse (Me.DataTable IsNot Nothing AndAlso Not Me.DataTable.HasLoadedData) Then
                                    ' OnPaint calls this repeatedly, and this check keeps a
                                    ' running load from being started again.
                                    If Not m_blnIsLoadingGrid = True Then
                                        LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.None)
                                    End If
                                Else
                                    Me.SetFilter()
                                    Me.InternalGridState = GridState.GridState4_Complete
                                End If
                            End If
                        End If
                    End If


                End If
            Catch ex As Exception
                ' In debugging mode the exception propagates instead of being shown in the grid.
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                ' Setup failures are reported through the same path as load failures, which
                ' disables the grid and shows the message.
                Me.DataLoadWorkerFinishedWithError(ex)
            Finally
                ' Reset in Finally so an exception does not block every later setup attempt.
                m_blnGridIsBeingSetupNow = False
            End Try

        End If
    End Sub

    Private Sub DrawGridRectangle()
        ' The label is created once and reused on later design time paints.
        If Not m_rect Is Nothing Then Exit Sub 'only need to do 1st time 
        'setup rectangle control
        m_rect = New Label
        With m_rect
            .BorderStyle = BorderStyle.FixedSingle
            .AutoSize = False
            .BackColor = SystemColors.Control
            .ForeColor = SystemColors.ControlText
            .Dock = DockStyle.Fill
            .TextAlign = ContentAlignment.MiddleCenter
            .Text = Me.Name
        End With
        'Display rectangle on datagrid

        'Find a container that serves as a good parent for the rectangle, since
        'the initial container for Me datagrid may already be displaying a 
        'temp dummy datagrid.
        FENSALIXFormLibrary.AddControlSimple(Me.uiPanelGridContainer, m_rect)
    End Sub

    Private Sub RemoveGridRectangle()
        If m_rect IsNot Nothing AndAlso Me.uiPanelGridContainer.Controls.Contains(m_rect) Then
            Me.uiPanelGridContainer.Controls.Remove(m_rect)
        End If
    End Sub

    ''' <summary>Set up the Janusgrid with suitable properties so it is gridlike not treelike, 
    ''' no grouping, column chooser off etc.</summary>
    ''' <remarks>See also  AddColumns(), SetFilter() and SetSort()
    ''' Also called by DataLoadWorker_RunWorkerCompleted
    ''' </remarks>
    Protected Friend Overridable Sub SetupJanusGrid()
        If Me.uiPanelGrid.InnerContainer IsNot Nothing Then

            ' Add/Load/Save menu items need to know if 'view' menu items should show Save/Load data view mnus
            Me.DataViewPickerControl.AllowSavingLoadingViews = Me.ViewSettingsCommand.AllowSavingLoadingViews

            ' The grid, its event handlers and the search panel are created only once. Columns and
            ' sort keys are rebuilt on every call.
            If Me.m_DataGrid Is Nothing Then
                Me.m_DataGrid = CreateJanusGrid()

                Me.SetupGridProperties()

                FENSALIXFormLibrary.AddControlSimple(Me.uiPanelGrid.InnerContainer, Me.m_DataGrid)

                'add datavent handlers for new grid.
                Me.AddEventHandlersToInternalGrid(Me.m_DataGrid)

                Me.InitialiseSearchPanel()
                Me.RefreshSearchPanel()

            End If

            ' Layout is suspended while columns and sort keys are replaced and resumed after the
            ' state change.
            Me.m_DataGrid.SuspendLayout()

            Me.AddColumns()
            Me.AddSortKeys()

            Me.DataViewPickerControlInitialise(CType(Nothing, TorbeRel.VallaDor.CCCDataTable), CType(Nothing, TorbeRel.VallaDor.FENSALIXDataViewDataSet), Me)

            Me.RefreshSearchPanel()

            ' update state
            'The grid us now setup, but since we have not yet filled it, state not completed
            InternalGridState = GridState.GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData

            Me.m_DataGrid.ResumeLayout()

            SetupDragDropInitiator()
        End If
    End Sub

    <DefaultValue(250)>
    Public Property InitialRowLoadLimit() As Integer
        Get
            Return m_intInitialRowLoadLimit
        End Get
        Set(value As Integer)
            m_intInitialRowLoadLimit = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property IsDataPartiallyloaded() As Boolean
        Get
            ' A search query returning exactly the limit is still complete, so a search is never
            ' counted as partial.
            If Me.DataView.DoesFilterContainSearch(False) Then
                'Search always adds a filter to the database query, so it can search the whole database.
                ' If the search runs the query again, and gets N records and N happens to be equal to
                ' m_intInitialRowLoadLimit, then it will look like the grid is partially loaded, when actually
                ' the whole dataset of data matching the search has been loaded.  Therefore a search is never a partial load
                Return False
            ElseIf m_intRowLoadLimit = 0 Then
                'When user has selected load all option,
                'm_intRowLoadLimit is temporarily set to zero to indicate "Load all the data into the grid"
                'even though the m_intinitialRowLoadLimit may have been set by the developer to only load a small number of rows.
                Return False
            Else
                ' Partial means the row count is exactly at the cap. For example, a limit of 250
                ' with 2 extra rows and 1 row added after load is partial only at 253 rows. Fewer
                ' rows means the database ran out first.
                Return (Me.DataTable.Rows.Count = Me.m_intRowLoadLimit + Me.m_intRowLoadLimitExtraRowsAdded + Me.DataTable.ExtraRowsAddedAfterLoad)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns True at once when nothing is partially loaded. Otherwise it loads everything and
    ''' returns the result of waiting for the load.
    ''' </summary>
    Public Function EnsureAllDataLoaded() As Boolean
        'Make sure all data is loaded in the grid
        If Me.IsDataPartiallyloaded Then
            Me.LoadData(LoadDataOption.LoadAll, KeepRowSelected.None)
            Return Me.WaitForDataToLoad()
        Else
            Return True
        End If
    End Function


    Public Sub LoadData()
        LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.None)
    End Sub


    Public Sub LoadData(ByVal KeepRowSelectedIfPossible As Boolean)
        If KeepRowSelectedIfPossible Then
            LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.ExactRow)
        Else
            LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.None)
        End If
    End Sub


    Private ReadOnly Property DragDropInitiator As FENSALIXDragDropInitiator
        Get
            ' Created once by the object factory on first use and reused afterwards.
            If m_DragDropInitiator Is Nothing Then
                m_DragDropInitiator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDragDropInitiator)(Me)
            End If
            Return m_DragDropInitiator
        End Get
    End Property

    Private Sub SetupDragDropInitiator()
        If Me.m_DataGrid IsNot Nothing Then
            Dim RowDS As FENSALIX_DataSourceRow = Nothing
            If Me.DataTable IsNot Nothing Then
                RowDS = Me.DataTable.DataSourceDefinitionRow
            End If
            ' A SupportsLists value of Nothing counts as False.
            Dim tableSupportsLists As Boolean = (RowDS IsNot Nothing AndAlso RowDS.SupportsLists.GetValueOrDefault(False))
            ' AndAlso binds tighter than OrElse here. General drag and drop is enough on its own,
            ' while list drag and drop also needs a table that supports lists.
            If m_AllowGeneralDragDrop OrElse tableSupportsLists AndAlso m_AllowListDragDrop Then
                Me.DragDropInitiator.Initialise(Me.m_DataGrid)
            Else
                Me.DragDropInitiator.Clear()
            End If
        Else
            ' Without a grid, any earlier drag and drop set up is cleared.
            Me.DragDropInitiator.Clear()
        End If
    End Sub


    Public Sub LoadData( _
            ByVal LoadDataOption As LoadDataOption, _
            ByVal KeepRowSelectedIfPossible As KeepRowSelected)

        SyncLock Me.m_lockobject

            ' The flag is set before EnsureGridIsSetup is called below, so the nested call sees a
            ' load in progress and does not start a second LoadData of its own.
            m_blnIsLoadingGrid = True


            'Remember selected row, fill data,
            'Reselect previously selected row

            'if grid does not allow the user to reload data, the LoadMinimal option is invalid - always load all information from the database
            If Me.AllowReloadData = False AndAlso Not LoadDataOption = EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.LoadDataOption.LoadAll Then LoadDataOption = EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.LoadDataOption.LoadAll

            'cleanup from last load
            Me.ClearFormatConditions()

            ' DoEvents first lets a pending completion run. Otherwise cancel and keep pumping
            ' messages until the worker stops. DoWork does not read CancellationPending, so the
            ' loop lasts until the earlier load ends.
            If Me.DataLoadWorker.IsBusy Then
                Application.DoEvents()
                If Me.DataLoadWorker.IsBusy Then
                    Me.DataLoadWorker.CancelAsync()
                    While Me.DataLoadWorker.IsBusy

                        Application.DoEvents()
                    End While
                    FENSALIXCheck.DeveloperWarning("Cancelled previous load of data (Multiple successive calls to FENSALIXWinDataGrid.LoadData)")
                End If
            End If

            m_blnIsLoadingGrid = True
            m_tblGetAggregatesFromDatabase = Nothing

            ' A data source without a built grid is set up first, which moves the state to 3 so
            ' the load below can run.
            If InternalGridState = GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid Then
                EnsureGridIsSetup(ForceGridSetupEvenIfGridNotVisible:=True)
            End If

            ' A load happens only while awaiting data, or when complete and reloads are allowed.
            ' In any other state the call does nothing more.
            If InternalGridState = GridState.GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData OrElse
                (InternalGridState = GridState.GridState4_Complete AndAlso AllowReloadData) Then


                FENSALIXCheck.CheckCondition(Me.m_DataGrid IsNot Nothing, "DataGrid should have been setup according to internal grid state")
                ' Kept in a field because the selection is restored only after the worker has
                ' finished.
                Me.m_StateBeforeLoad = RememberSelectedRow(KeepRowSelectedIfPossible)
                m_CurrentLoadDataOption = LoadDataOption

                Dim args As CancelEventArgs = New CancelEventArgs
                ' A handler that sets Cancel skips the load entirely, so no progress message is
                ' shown and the worker is not started.
                OnDataLoading(args)

                If Not args.Cancel Then
                    Try

                        ' Extra rows are counted per load and must start at zero, or
                        ' IsDataPartiallyloaded compares against a stale total.
                        m_intRowLoadLimitExtraRowsAdded = 0

                        Dim labeltext As String
                        If LoadDataOption = LoadDataOption.LoadMinimal Then
                            m_intRowLoadLimit = m_intInitialRowLoadLimit
                            labeltext = "Data is now being loaded..."
                        ElseIf LoadDataOption = LoadDataOption.LoadMore Then
                            ' 250 becomes 2500, then 25000 on the next LoadMore. After a LoadAll
                            ' the limit is 0, and 0 times 10 stays 0, which still means no limit.
                            m_intRowLoadLimit *= 10
                            labeltext = String.Format("Please be patient, more of the remaining data is now being loaded..." & vbCrLf & vbCrLf & _
                                                 "(Loading up to {0:N0} rows)", Me.m_intRowLoadLimit)
                        Else
                            ' Zero is the "no limit" marker. IsDataPartiallyloaded reads it as
                            ' fully loaded.
                            m_intRowLoadLimit = 0
                            labeltext = "Please be patient, all of the remaining data is now being loaded..."
                        End If

                        ShowGridProgressMessage("Loading Data...", labeltext, True)

                        ' Waits again because message pumping during ShowGridProgressMessage can
                        ' let another load start the worker.
                        While Me.DataLoadWorker.IsBusy
                            Application.DoEvents()
                        End While


                        StartGridWorker()

                        ' start the timer running so the grid will start loading
                        Me.DataLoadTimer.Interval = 250
                        Me.DataLoadTimer.Start()
                    Catch ex As Exception
                        Throw
                    End Try
                Else
                    m_blnIsLoadingGrid = False
                End If
            Else
                m_blnIsLoadingGrid = False
            End If
        End SyncLock


    End Sub

    Protected Sub StartGridWorker()
        ' Runs DoWork on the calling thread and passes the result straight on, skipping
        ' RunWorkerCompleted. An exception from DoWork then propagates out of LoadData instead of
        ' arriving as e.Error.
        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging OrElse FENSALIXEnvironmentLibrary.IsRunningInUnitTests Then
            Dim args As New DoWorkEventArgs(Nothing)
            DataLoadWorker_DoWork(Me, args)
            DataLoadWorkerFinishedWithData(CType(args.Result, FENSALIXDataTable))
        Else
            FENSALIXTrace.TraceMessage("About to load grid data on background thread")
            Me.DataLoadWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub DataLoadWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles DataLoadWorker.DoWork

        FENSALIXThreadLibrary.SetCultureOfCurrentThread()
        Try

            ' The worker fills a copy of the view and a clone of the table rather than the objects
            ' the grid is bound to. DataTable.Clone copies only the schema, so the load starts
            ' from an empty table.
            Dim view As FENSALIXDataViewDataSet = m_view.Copy
            Dim table As FENSALIXDataTable = DirectCast(Me.DataTable.Clone, FENSALIXDataTable)
            Me.CheckDataView(view)

            ' Only the worker's copy loses the user filter. m_view keeps it for display and for
            ' later loads.
            If Me.AllowReloadData = False AndAlso m_view.HasUserFilter Then
                'Many reports do not use an advanced filter (because they are complicated and not user friendly)
                'but instead use a specific method to restrict the data to be loaded.  Therefore the current view can now contain filter or search
                'information but the report gets its data differently, so we remove the user filter here
                view.RemoveAllUserExpressions()
            End If

            Dim ta As FENSALIXDataTableAdapter = table.TableAdapter
            table.RowLoadLimit = Me.m_intRowLoadLimit

            '*******************************************************
            'Set up execution context then fill table from database
            '*******************************************************


            Dim ContextNames As String = GetContextName()
            Dim ContextNamessarr As New List(Of String)
            If Len(ContextNames) > 0 Then
                For Each tmpstr As String In ContextNames.Split(","c)
                    ContextNamessarr.Add(tmpstr)
                Next
            End If
            ' A null or empty context string still yields one entry, an empty name. "A,B" gives
            ' two names, and spaces after commas are kept as part of the name.
            If ContextNamessarr.Count = 0 Then ContextNamessarr.Add("")


            ' Columns are dropped from the clone only. The bound table keeps its full schema.
            If Me.AllowReloadData = True Then

                'Remove the data columns that the view does not need
                ' caution, as key columns may be actual data columns too
                table.RemoveColumnsNotNeeded(view)

            End If

            ' Using disposes the execution context even when Load throws.
            Dim Context As New FENSALIXExecutionContext(ContextNamessarr.ToArray)
            Using Context

                ta.Load(table, view)

            End Using
            '*******************************************


            e.Result = table


        Catch ex As Exception
            ' The rethrow reaches RunWorkerCompleted as e.Error. e.Result is not set on this path.
            e.Cancel = True
            Throw
        End Try
    End Sub

    Private Sub DataLoadWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles DataLoadWorker.RunWorkerCompleted
        Try
            '1. handle exceptions 
            '2. ensure that this sub is called if this class "owns" the backgroundworker, 
            '   ie. we created the backgroundworker
            '   and hence the class has been fully constructed already by the 
            '   time the worker thread completes.
            If Me.m_blnIsLoadingGrid Then
                ' Invoke on a disposed control would throw, so a grid closed during the load drops
                ' the result.
                If Me.IsDisposed Then Return

                ' Re-enters this same handler on the UI thread when completion arrives on another
                ' thread.
                If Me.InvokeRequired Then
                    'called from a worker thread which is not the GUI thread.
                    Me.Invoke(New RunWorkerCompletedEventHandler(AddressOf Me.DataLoadWorker_RunWorkerCompleted), sender, e)
                Else

                    ' e.Error is tested first because reading e.Result when Error is set throws.
                    If Not e.Error Is Nothing Then
                        DataLoadWorkerFinishedWithError(e.Error)
                    Else
                        DataLoadWorkerFinishedWithData(CType(e.Result, FENSALIXDataTable))
                    End If
                End If
            End If
        Catch ex As Exception
            If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Me)
        End Try
    End Sub


    Protected Overridable Sub DataLoadWorkerFinishedWithError(ByVal ex As Exception)
        ' Cleared so no load option is treated as still in progress after the failure.
        m_CurrentLoadDataOption = Nothing

        Try
            ' Line breaks are removed so the message is a single line. A 300 character message is
            ' cut to 220 characters plus "...", then one line break and the hint. Shorter messages
            ' get a blank line before the hint.
            Dim msg = "Error occurred while loading data: " & ex.Message.Replace(vbCrLf, "")
            If Len(msg) > 220 Then
                msg = msg.Substring(0, 220) + "..."
                msg += vbCrLf + "(Please try selecting a different data view)"
            Else
                msg += vbCrLf + vbCrLf + "(Please try selecting a different data view)"
            End If
            ShowGridErrorMessage("Error Loading Data", msg)


            ' Marking the grid complete stops OnPaint, which calls EnsureGridIsSetup on every
            ' paint, from retrying the failed load in a loop.
            InternalGridState = GridState.GridState4_Complete

            'Disable grid when there is a database conection error, etc
            If m_DataGrid IsNot Nothing Then m_DataGrid.Enabled = False

            'Disable datagrid's views & filter controls
            'but only after making sure that Me.datatable actually has data overwise we get errors
            'when reloading the form that uses Me datagrid - this code disables this functionality.

            Try
                If Me.ViewSettingsCommand.GetIsVisible Then
                    Me.DataViewPickerControlInitialise(m_table, m_view, Me)
                Else
                    Me.DataViewPickerControlInitialise(CType(Nothing, TorbeRel.VallaDor.CCCDataTable), CType(Nothing, TorbeRel.VallaDor.FENSALIXDataViewDataSet), Me)
                End If
                SetUpControls(True)
            Catch ex3 As Exception
            End Try

            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Me)

        Catch exI As Exception
            ' only issue might be in FENSALIXMessagePresentation.ShowExceptionMessage, so catch the error
            ' rather than the program hanging when the error should be shown yet isnt
        Finally
            ' Reset even if showing the error fails, so a later LoadData or EnsureGridIsSetup can
            ' start a new load.
            m_blnIsLoadingGrid = False
        End Try
    End Sub

End Class
