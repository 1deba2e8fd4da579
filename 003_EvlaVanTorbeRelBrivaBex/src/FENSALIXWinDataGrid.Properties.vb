' Holds the designer-facing settings of the data grid control, together with the logic that
' applies them, record navigation, view application and teardown. Most properties only store a
' value in a field declared elsewhere in the partial class. Setters that affect layout call
' RefreshSearchPanel, SetupDragDropInitiator or SetupGridProperties at once, so the change shows
' without a reload. View changes arrive from the picker's events or from ApplyView and go through
' DataViewHasChanged, then back to the picker selection and the grid's own view events. Navigation
' methods step the underlying grid row index, skip rows that have no SelectedRow, and restore or
' clamp the position at the ends.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel
Imports System.Windows.Forms.Design

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid, ICCCCommandOwner, ICCCBindableControl, ICCCGridColumnCustomEditorProvider, IBrivaBexStandardAppearanceLibraryCustomAppearance


    ''' <summary>
    ''' Backs ShowRightClickMenu and starts True to match that property's DefaultValue, so the
    ''' designer writes it out only when it is turned off.
    ''' </summary>
    Private _ShowRightClickMenu As Boolean = True

    ''' <summary>Applies to all grids</summary>
    Private Sub FENSALIXWinDataGrid_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Only a busy worker is asked to cancel. CancelAsync only records a cancellation request,
        ' and DoEvents pumps pending messages so queued worker callbacks can run before the rest
        ' of teardown. Any exception here is swallowed, so disposal always continues.
        If Me.DataLoadWorker.IsBusy Then
            Try
                Me.DataLoadWorker.CancelAsync()
                Application.DoEvents()
            Catch ex As Exception

            End Try
        End If

        ' Custom column editors are released first, then the context menu if one was assigned,
        ' then each command returned by GetCommands(False), one by one.
        Me.ClearGridColumnCustomEditors()

        If Me.ContextMenuStrip IsNot Nothing Then Me.ContextMenuStrip.Dispose()
        For Each cmd In Me.GetCommands(False)
            cmd.Dispose()
        Next
    End Sub

#Region "Basic Properties"

    ''' <summary>
    ''' The caption used at the top of the View Settings screen.
    ''' </summary>
    ''' <remarks>If not set then the caption of the DataTable will be used. (Example <seealso cref="FENSALIXBaseDataTable.DefaultCaption"/></remarks>
    <System.ComponentModel.Description("The Caption that will be used to Describe the data items that are in the grid (e.g. the caption on the view settings screen), if left blank, then the caption of the DataTable will be used"), _
    System.ComponentModel.DefaultValue(CType(Nothing, String))> _
    Public Property DataCaption() As String
        Get
            Return Me.m_strDataCaption
        End Get
        Set(ByVal value As String)
            Me.m_strDataCaption = value
        End Set
    End Property

    <System.ComponentModel.Description("If False, the user will not be able to change the Visibility of the Search panel at runtime"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property AllowUserToShowOrHideFindPanel() As Boolean
        Get
            Return m_AllowUserToShowOrHideFindPanel
        End Get
        Set(ByVal value As Boolean)
            m_AllowUserToShowOrHideFindPanel = value
            ' Refreshing here applies the change immediately, so toggling at runtime updates the
            ' search panel straight away.
            RefreshSearchPanel()
        End Set
    End Property
    
    <System.ComponentModel.Description("Set to True to allow using the Search features. Note if AllowReloadData is False it will do an in-memory version of the search."), _
    DefaultValue(True)> _
    Public Property AllowSearchPanel() As Boolean
        Get
            ' A bound report data table disables the search panel whatever the stored flag says,
            ' so setting True has no effect while such a table is bound.
            If TypeOf Me.DataTable Is FENSALIXReportDataTable Then Return False
            Return m_blnAllowSearchPanel
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnAllowSearchPanel = value
            ' RefreshSearchPanel is shared by the find-panel visibility, search and find settings,
            ' so each change re-evaluates the combined panel state.
            Me.RefreshSearchPanel()
        End Set
    End Property

    <System.ComponentModel.Description("Set to True to allow using the Find features."), _
    DefaultValue(True)> _
    Public Property AllowFindPanel() As Boolean
        Get
            Return Me.m_blnAllowFindPanel
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnAllowFindPanel = value
            Me.RefreshSearchPanel()
        End Set
    End Property

    <System.ComponentModel.Description("Displays the Select All right-click menu item"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property AllowSelectAll() As Boolean
        Get
            Return m_AllowSelectAll
        End Get
        Set(ByVal value As Boolean)
            m_AllowSelectAll = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Property AllowListDragDrop() As Boolean
        Get
            Return m_AllowListDragDrop
        End Get
        Set(ByVal value As Boolean)
            m_AllowListDragDrop = value
            ' Both drag-drop flags feed the same SetupDragDropInitiator call, so either one can be
            ' changed at runtime and takes effect immediately.
            SetupDragDropInitiator()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property AllowGeneralDragDrop() As Boolean
        Get
            Return m_AllowGeneralDragDrop
        End Get
        Set(ByVal value As Boolean)
            m_AllowGeneralDragDrop = value
            SetupDragDropInitiator()
        End Set
    End Property

    <DefaultValue(True),
    Description("When a details form is open then it opens in edit mode, Also allows editing of data directly in grid (NOTE: Must also set allow edit in individual DataViewDataset columns)")>
    Public Property AllowEdit() As Boolean
        Get
            Return Me.m_AllowEdit
        End Get
        Set(ByVal value As Boolean)
            Me.m_AllowEdit = value
        End Set
    End Property

    <Description("Allows user to select more than one grid rows at a time"), _
     System.ComponentModel.DefaultValue(True)> _
    Public Property AllowMultiSelect() As Boolean
        Get
            Return Me.m_AllowMultiSelect
        End Get
        Set(ByVal value As Boolean)
            Me.m_AllowMultiSelect = value
            ' Multi-select and column sizing are applied through SetupGridProperties, so changing
            ' them after load takes effect at once.
            Me.SetupGridProperties()
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property AllowReloadData() As Boolean Implements ICCCDataGrid.AllowReloadData
        Get
            ' Forcing saves straight to the database makes the grid reloadable regardless of the
            ' table. Otherwise the table decides, and with no table bound the answer is False.
            If Me.m_blnForceSaveDirectlyToDatabase Then Return True
            If Me.DataTable Is Nothing Then Return False 'this might occur when the grid is InError
            Return Me.DataTable.AllowReloadData
        End Get
    End Property

    <Description("Allow the grid load the default view set by a user. True will always load the default view. False will never load the default view. Auto will only load the default view for grids on forms of type FENSALIXBaseForm (i.e. Not on details forms)"), _
     System.ComponentModel.DefaultValue(GetType(VallaDor.DefaultViewSettingsOptions), "Auto")> _
    Public Property AllowDefaultViews() As VallaDor.DefaultViewSettingsOptions
        Get
            Return m_AllowDefaultView
        End Get
        Set(ByVal value As VallaDor.DefaultViewSettingsOptions)
            m_AllowDefaultView = value
        End Set
    End Property

    <DefaultValue(True), _
    Description("If False then no right-click menu is available to the user")> _
    Public Property ShowRightClickMenu() As Boolean
        Get
            Return Me._ShowRightClickMenu
        End Get
        Set(ByVal value As Boolean)
            Me._ShowRightClickMenu = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property HasDefaultViewBeenChecked() As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so with no view the check
            ' reads as not done. The setter likewise does nothing until a view exists.
            If Me.m_view Is Nothing Then Return Nothing
            Return Me.m_view.HasDefaultViewBeenChecked
        End Get
        Set(ByVal value As Boolean)
            If Me.m_view IsNot Nothing Then
                Me.m_view.HasDefaultViewBeenChecked = value
            End If
        End Set
    End Property

    <DefaultValue(0), _
    Description("Set to All will show both Grand Totals for any column which has Aggregations specified,  GrandTotalsOnly will only show the grand totals at the bottom of the grid. GroupTotalsOnly  will show the group totals at the headings.")> _
    Public Property ShowColumnTotals() As ShowColumnTotalsMode
        Get
            Return Me.m_ShowColumnTotals
        End Get
        Set(ByVal value As ShowColumnTotalsMode)
            m_ShowColumnTotals = value
        End Set
    End Property

    ''' <summary>
    ''' Resolves AllowDefaultViews into a yes/no answer, testing in order with the first match
    ''' winning. Explicit False or True decide outright. Otherwise the shared
    ''' AlwaysShouldUseDefaultViewsbyDefault flag forces True. Otherwise a bound table that cannot
    ''' reload gives False, as does being hosted on an ICCCDataEntryForm, and anything else gives
    ''' True. Example: Auto, shared flag off, a reloadable table and an ICCCDataEntryForm host give
    ''' False.
    ''' </summary>
    Public Function GetShouldUseDefaultViews() As Boolean

        Dim shouldLoadDefaultView As Boolean = False
        If Me.AllowDefaultViews = VallaDor.DefaultViewSettingsOptions.False Then
            shouldLoadDefaultView = False
        ElseIf Me.AllowDefaultViews = VallaDor.DefaultViewSettingsOptions.True Then
            shouldLoadDefaultView = True
        ElseIf FENSALIXWinDataGrid.AlwaysShouldUseDefaultViewsbyDefault Then
            shouldLoadDefaultView = True
        ElseIf Not Me.DataTable Is Nothing AndAlso Me.AllowReloadData = False Then
            'this is a ReportDataTable or a FENSALIXDataSource
            shouldLoadDefaultView = False
        ElseIf TypeOf Me.FindForm Is ICCCDataEntryForm Then
            'This is a details form
            shouldLoadDefaultView = False
        Else
            shouldLoadDefaultView = True
        End If
        Return shouldLoadDefaultView

    End Function

    <Description("Used to force child data to save directly to database, rather than save with parent data"), _
    DefaultValue(False)> _
    Public Property ForceSaveDirectlyToDatabase() As Boolean
        Get
            Return m_blnForceSaveDirectlyToDatabase
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnForceSaveDirectlyToDatabase = value
        End Set
    End Property

    <Description("If False then grid will try and use aggregate calculations from the data rows present in the grid (For example when data is partially loaded), If True then the Aggregates will always be calculated using the TableAdapter.CalculateAggregates even if it would be possible to get the values from the grid."), _
     DefaultValue(False)> _
    Public Property AlwaysGetAggregatesFromDatabase() As Boolean
        Get
            Return Me.m_AlwaysGetAggregatesFromDatabase
        End Get
        Set(ByVal value As Boolean)
            Me.m_AlwaysGetAggregatesFromDatabase = value
        End Set
    End Property

    <Description("Displays recently selected items"), _
    DefaultValue(True)> _
    Public Property UseRecentItems() As Boolean
        Get
            Return (Me.m_UseRecentItems)
        End Get
        Set(ByVal value As Boolean)
            Me.m_UseRecentItems = value
        End Set
    End Property

    <Description("Make the standard Buttons panel visible"), _
    DefaultValue(True)> _
    Public Property ShowButtonsPanel() As Boolean
        Get
            Return Not Me.uiPanelButtons.Closed
        End Get
        Set(ByVal value As Boolean)
            ' There is no backing field: the value is read from and written to the buttons panel's
            ' Closed flag, so it reflects the panel even when other code closes it.
            Me.uiPanelButtons.Closed = Not value
        End Set
    End Property

    Public Sub DataViewPickerControlInitialise(ByVal Table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal WindataGrid As FENSALIXWinDataGrid)
        ' The picker is initialised only when it can be seen, that is when the buttons panel is
        ' open and the view settings command is visible.
        If Me.ShowButtonsPanel AndAlso Me.ViewSettingsCommand.GetIsVisible Then
            Me.DataViewPickerControl.Initialise(Table, view, WindataGrid)
        End If
    End Sub

    <Description("Gets or Sets how many lines tall will be the column headers. Can set values from 1 to 10 inclusive."), _
    DefaultValue(1)> _
    Public Property HeaderLines() As Integer
        Get
            Return Me.m_intHeaderLines
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 1 to 10 are ignored rather than clamped, so setting 0 or 11 leaves
            ' the previous value in place.
            If Value > 0 AndAlso Value < 11 Then Me.m_intHeaderLines = Value
        End Set
    End Property


    <Description("Continually Grow/Shrink columns so that the columns fill the grid and there is no horizontal scrollbar"), _
    DefaultValue(False)> _
    Public Property SizeColumnstoFitGrid() As Boolean
        Get
            Return Me.m_blnSizeColumnstoFitGrid
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnSizeColumnstoFitGrid = Value
            SetupGridProperties()
        End Set
    End Property


    <Description("Show report headings in grid control (Only applies to reports not data sources)"), _
    DefaultValue(False)> _
    Public Property ShowHeadings() As Boolean
        Get
            Return Me.m_blnShowHeadings
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnShowHeadings = Value
        End Set
    End Property

    <Description("If True, then the details forms will be closed and a new details form created for each individual record"), _
     DefaultValue(False)> _
    Public Property ShouldReloadFormWhenNavigate() As Boolean
        Get
            Return Me.m_blnShouldReloadFormWhenNavigate
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnShouldReloadFormWhenNavigate = value
        End Set
    End Property

    ''' <summary>
    ''' Implements the interface member privately and read-only, exposing the same field as the
    ''' public read-write property.
    ''' </summary>
    Private ReadOnly Property ShouldReloadFormWhenNavigateReadOnly() As Boolean Implements ICCCDataGrid.ShouldReloadFormWhenNavigate
        Get
            Return Me.m_blnShouldReloadFormWhenNavigate
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property UseAlternatingColours() As Boolean
        Get
            Return Me.m_UseAlternatingColours
        End Get
        Set(ByVal Value As Boolean)
            Me.m_UseAlternatingColours = Value
            ' If the grid has not been created yet, the value is only stored in the field.
            If Me.m_DataGrid IsNot Nothing Then Me.m_DataGrid.AlternatingColors = Me.m_UseAlternatingColours
        End Set
    End Property

    Private ReadOnly Property DoesUserHavePermissionToEdit() As Boolean
        Get
            ' With no bound table, edit permission is reported as False.
            If Me.DataTable IsNot Nothing Then
                Return Me.DataTable.DoesUserHaveEditPermission
            Else
                Return False
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' This parameterless overload always forces setup, even when the control is hidden.
    ''' </summary>
    Private Sub SetUpControls()
        Me.SetUpControls(True)
    End Sub

    Private Sub SetUpControls(ByVal ForceSetButtons As Boolean)

        ' Unless forced, setup is skipped while the grid is not visible.
        If ForceSetButtons OrElse Me.Visible Then
            ' Commands are set up first because the picker's visibility and its saving/loading
            ' ability are read from ViewSettingsCommand just below.
            Me.CallSetupCommands()

            Dim ViewPickerVisible = Me.ViewSettingsCommand.GetIsVisible
            Me.DataViewPickerControl.Visible = ViewPickerVisible

            Me.DataViewPickerControl.AllowSavingLoadingViews = Me.ViewSettingsCommand.AllowSavingLoadingViews
            ' Without view saving/loading, or with no width set (0), the picker gets the compact
            ' width of 44. Otherwise it gets the configured width plus 51 for the cog button,
            ' always scaled. Example: a width of 148 gives GetScaledValue(199).
            If Not Me.DataViewPickerControl.AllowSavingLoadingViews Then
                Me.DataViewPickerControl.Width = BrivaBexStandardAppearanceLibrary.GetScaledValue(44)
            ElseIf Me.m_intViewPickerWidth = 0 Then
                'not set so use default
                Me.DataViewPickerControl.Width = BrivaBexStandardAppearanceLibrary.GetScaledValue(44)
            Else
                Me.DataViewPickerControl.Width = BrivaBexStandardAppearanceLibrary.GetScaledValue(m_intViewPickerWidth + 51) 'add enough for the column settings (cog) button
            End If

            ' The count is pushed to the picker only when it is actually shown. Reading
            ' RecordCount can run an aggregate database query when data is partially loaded.
            If ViewPickerVisible AndAlso Me.ShowButtonsPanel Then Me.DataViewPickerControl.RecordCount = Me.RecordCount

            ' Buttons are set last, after the commands and the picker have been configured.
            Me.OnSetButtons()
        End If

    End Sub

    <Description("Enables creation of details forms ahead of time"), _
    DefaultValue(False)> _
    Public Property ShouldCreateDetailsFormsAheadOfTime() As Boolean
        Get
            Return Me.m_blnShouldCreateDetailsFormsAheadOfTime
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnShouldCreateDetailsFormsAheadOfTime = Value
        End Set
    End Property

    Protected Overridable Sub OpenChildForm(ByVal ChildForm As Form)
        ' Opens the child form modally with the parent form as owner. The method is overridable so
        ' derived grids can open child forms another way.
        FENSALIXFormOpener.OpenFormModal(ChildForm, Me.ParentForm)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        ' Styling is touched only once the grid and its root table exist. Before then only the
        ' base handler runs.
        If Me.m_DataGrid IsNot Nothing AndAlso Me.m_DataGrid.RootTable IsNot Nothing Then
            If Me.Enabled Then
                ' Re-enabling reapplies the full standard appearance rather than undoing each
                ' disabled-state change.
                Me.SetStandardAppearance()
            Else
                ' Disabled look: header text is blended with the control background, row text uses
                ' the read-only colour (alternating rows copy it), and buttons use the XP style.
                Me.m_DataGrid.HeaderFormatStyle.ForeColor = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour, BrivaBexStandardAppearanceLibrary.GridHeaderForeColour, 1)
                Me.m_DataGrid.RowFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
                Me.m_DataGrid.AlternatingRowFormatStyle.ForeColor = Me.m_DataGrid.RowFormatStyle.ForeColor

                Me.m_DataGrid.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.XP
                ' Clears only the CheckBoxes themed area. The comparison means ThemedAreas is
                ' reassigned only when that flag is currently set, and other themed areas are left
                ' intact.
                If Me.m_DataGrid.ThemedAreas <> (Me.m_DataGrid.ThemedAreas And Not Janus.Windows.GridEX.ThemedArea.CheckBoxes) Then Me.m_DataGrid.ThemedAreas = (Me.m_DataGrid.ThemedAreas And Not Janus.Windows.GridEX.ThemedArea.CheckBoxes)
            End If

        End If

        ' The base call comes after styling, so EnabledChanged subscribers see the updated
        ' appearance.
        MyBase.OnEnabledChanged(e)
    End Sub

    <FENSALIXSpellCheckerIgnore(False)> _
    Protected Overrides Sub OnBackColorChanged(e As EventArgs)

        ' Panel colours are recomputed before the base class raises BackColorChanged.
        SortOutBackColour()

        MyBase.OnBackColorChanged(e)
    End Sub
    Private Sub SortOutBackColour()
        Dim controlColour As Color
        Dim backColour As Color
        ' A transparent grid gives its panels a solid colour instead: SystemColors.Control at
        ' design time, the library's control colour at runtime. A missing or transparent parent,
        ' or one using SystemColors.Control, also yields that control colour, and any other parent
        ' colour is copied. A non-transparent grid passes its own BackColor to both panels.
        If Me.BackColor = Color.Transparent Then
            '...The BackGround Colour of the form or the DataGrid are Transparent...
            '   So we need to ensure Buttons and Search area have a the same backColour as this grid (Transparent colours are a pain to work with)

            'The background colour default colour used by controls is different depending on the value of IsDesignTime
            If BrivaBexLibrary.GetIsDesignTime(Me) Then
                controlColour = SystemColors.Control 'When the grid is On a form
            Else
                controlColour = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
            End If

            If Me.Parent Is Nothing OrElse Me.Parent.BackColor = Color.Transparent Then
                backColour = controlColour
            ElseIf Me.Parent.BackColor = SystemColors.Control Then
                'ControlBackgroundColour may be Default, so the buttons panel and search panel would otherwise be transparent
                backColour = controlColour
            Else
                backColour = Me.Parent.BackColor
            End If


        Else
            'Use this as the colour for the button panel etc
            backColour = Me.BackColor

        End If

        ' The buttons container and the search container always end up with the same colour.
        Me.uiPanelButtonsContainer.BackColor = backColour
        Me.uiPanelSearchContainer.BackColor = backColour
    End Sub

#Region "Data View Picker - BasicProperties"
    <Browsable(True),
     Description("The width of the DataViewPicker control. Minimum is 90, maximum is 300. NOTE: Use the AllowSavingLoadingViews property to hide the view picker"),
     DefaultValue(68 + 80)>
    Public Property DataViewPickerWidth() As Integer
        Get
            Return Me.m_intViewPickerWidth
        End Get
        Set(ByVal Value As Integer)
            ' Values below 90 or above 300 are replaced by the current width, so they are silently
            ' ignored. The DefaultValue of 68 + 80 is 148.
            If Value < 90 OrElse Value > 300 Then Value = Me.m_intViewPickerWidth
            Me.m_intViewPickerWidth = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsSelectedDataViewCustomised() As Boolean
        Get
            Return Me.m_blnIsSelectedDataViewCustomised
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnIsSelectedDataViewCustomised = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelectedDataViewID() As Guid
        Get
            ' Read straight from the picker; the grid keeps no separate copy.
            Return Me.DataViewPickerControl.SelectedDataViewID
        End Get
    End Property

    Public Sub MarkSelectedViewAsCustomised()
        ' Sets both the grid's flag and the picker's list entry, keeping the two in step.
        Me.IsSelectedDataViewCustomised() = True
        Me.DataViewPickerControl.MarkSelectedItemAsCustomised()
    End Sub

    Private Sub DataViewPickerControl_DataViewChanged(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs) Handles DataViewPickerControl.DataViewChanged
        ' Events raised while the picker is initialising are ignored, so filling the picker does
        ' not trigger a data reload.
        If Not Me.DataViewPickerControl.IsInitialising Then
            ' Filter, sort or criteria changes alter which rows exist or their order, so no row is
            ' kept. Any other change keeps the exact current row selected.
            If e.FilterChanged OrElse e.SortOrderChanged OrElse e.CriteriaChanged Then
                'filter, sort order or criteria may have changed so reload data
                Me.DataViewHasChanged(False, e.IsCustomised, False, FENSALIXWinDataGrid.KeepRowSelected.None)
            Else
                'just columns or something like that has changed so keep the same row selected
                Me.DataViewHasChanged(False, e.IsCustomised, False, FENSALIXWinDataGrid.KeepRowSelected.ExactRow)
            End If
        End If
    End Sub

    Private Sub DataViewPickerControl_ViewSettingsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataViewPickerControl.ViewSettingsClick
        Me.ViewSettingsCommand.Execute(Me.DataViewPickerControl)
    End Sub

    Private Sub DataViewPickerControl_DoApplySystemView(sender As Object, e As FENSALIXDataViewChangedEventArgs) Handles DataViewPickerControl.DoApplySystemView
        ' Uses the same initialising guard as DataViewChanged. The event's flags choose which
        ' parts of the system view are reapplied.
        If Not Me.DataViewPickerControl.IsInitialising Then
            Me.ApplySystemView(e.FilterChanged, e.CriteriaChanged, e.SortOrderChanged, e.ColumnSelectionChanged, e.ConditionalFormattingChanged)
        End If
    End Sub

    Public Sub ApplySystemView()
        ' Reapplies every part of the system view: filter, criteria, sort order, column selection
        ' and conditional formatting.
        Me.ApplySystemView(True, True, True, True, True)
    End Sub

    Public Sub ApplySystemView(LoadFilter As Boolean, LoadCriteria As Boolean, LoadSortOrder As Boolean, LoadColumnSelection As Boolean, LoadConditionalFormatting As Boolean)
        ' The system view is the stored default view. It is applied with IsSystemView True, so the
        ' picker selects its system entry.
        Me.ApplyView(Me.m_ViewDefault, LoadFilter, LoadCriteria, LoadSortOrder, LoadColumnSelection, LoadConditionalFormatting, True)
    End Sub

    Public Sub ApplyView(DataView As FENSALIXDataViewDataSet, LoadFilter As Boolean, LoadCriteria As Boolean, LoadSortOrder As Boolean, LoadColumnSelection As Boolean, LoadConditionalFormatting As Boolean, IsSystemView As Boolean)
        ' With no current view there is nothing to import into, so the call does nothing.
        If Me.m_view Is Nothing Then
            Exit Sub
        End If

        ' User expressions are cleared before the import so those of the previous view do not
        ' carry over. The Load flags limit which parts of DataView are copied.
        Me.m_view.RemoveAllUserExpressions()
        Me.m_view.ImportUserView(DataView, LoadFilter, LoadCriteria, LoadSortOrder, LoadColumnSelection, LoadConditionalFormatting, False)
        ' AcceptChanges makes the imported state the baseline and the customised flag is reset, so
        ' the freshly applied view does not count as user-modified.
        Me.m_view.AcceptChanges()
        'make sure the grid knows the view has changed (DataViewEventHandler)
        Me.IsSelectedDataViewCustomised = False
        ' Data is reloaded with no row kept before the picker is updated and the events are
        ' raised.
        Me.DataViewHasChanged(False, False, False, FENSALIXWinDataGrid.KeepRowSelected.None)
        ' A system view selects the picker's system entry and raises the default-view event. A
        ' user view selects the entry identified by its main view row's ID and name and raises the
        ' user-view event. Both paths then raise DataViewChanged with every change flag True.
        If IsSystemView Then
            Me.DataViewPickerControl.SelectSystemViewInList()
            Me.OnUserPickedDefaultDataView(New FENSALIXDataViewPickerChangedEventArgs(Me.m_view))
            Me.OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(True, True, True, True, True))
        Else
            'must be a user view then
            Dim drMainView As FENSALIX_DataViewRow = DataView.View.GetMainDataViewRow
            Me.DataViewPickerControl.SelectViewInList(drMainView.DataViewID.Value, drMainView.DataViewName)
            Me.OnUserPickedDataView(New FENSALIXDataViewPickerChangedEventArgs(Me.m_view))
            Me.OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(True, True, True, True, True))
            drMainView = Nothing
        End If
    End Sub

#End Region

#Region "Properties"

    <Browsable(False)>
    Public ReadOnly Property IsSingleRecordSelected() As Boolean Implements ICCCDataGrid.IsSingleRecordSelected
        Get
            If Me.m_DataGrid Is Nothing Then Return False
            ' Needs exactly one selected item that also resolves to a SelectedRow, so a single
            ' selected item without a data row does not count.
            Return (Me.m_DataGrid.SelectedItems.Count = 1 AndAlso Me.SelectedRow IsNot Nothing)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property AreMultipleRecordsSelected() As Boolean Implements ICCCDataGrid.AreMultipleRecordsSelected
        Get
            If Me.m_DataGrid Is Nothing Then Return False
            ' Requires rows in the grid as well as more than one selected item.
            Return (Me.m_DataGrid.RecordCount > 0 AndAlso Me.m_DataGrid.SelectedItems.Count > 1)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property AreAnyRecordsSelected() As Boolean
        Get
            ' True for one or more selected records. A single selected item that has no
            ' SelectedRow is excluded.
            Return (Me.IsSingleRecordSelected OrElse Me.AreMultipleRecordsSelected)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectedRecordCount() As Integer
        Get
            If Me.m_DataGrid Is Nothing Then Return 0
            Return Me.m_DataGrid.SelectedItems.Count
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property RecordCount() As Integer Implements ICCCDataGrid.RecordCount
        Get
            ' Returns 0 when there is no table or grid, while the grid is loading, or when it is
            ' in error.
            If Me.DataTable Is Nothing OrElse Me.m_DataGrid Is Nothing OrElse Me.m_blnIsLoadingGrid OrElse Me.IsInError Then Return 0
            ' When only part of the data is loaded and the table can reload, the true total is
            ' read from the _RecordCount column of the aggregates result. Any result other than
            ' exactly one row gives 0.
            If Me.IsDataPartiallyloaded AndAlso Me.AllowReloadData Then
                Dim dt = Me.GetAggregatesFromDatabase() 'Get from database (will change the main row pointer!!)
                Dim Value As Integer
                If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                    Value = CInt(dt.Rows(0).Item("_RecordCount"))
                End If
                Return Value
            Else
                ' Otherwise rows are counted locally. A DataView source counts only the rows that
                ' pass its filter; otherwise every table row is counted.
                Dim dv As DataView = TryCast(Me.m_DataGrid.DataSource, DataView)
                If dv IsNot Nothing Then
                    Return dv.Count
                Else
                    Return Me.DataTable.Rows.Count
                End If
            End If
        End Get
    End Property

    Public Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean Implements ICCCDataGrid.SetCurrentItem
        If Me.m_DataGrid Is Nothing OrElse CurrentItem Is Nothing Then Return False
        ' Only DataRow items can be located. Anything else, or Nothing, returns False without
        ' moving the grid.
        Dim drFound = TryCast(CurrentItem, DataRow)
        If drFound IsNot Nothing Then
            Return Me.FindRow(drFound, True, True)
        Else
            Return False
        End If
    End Function

    <Browsable(False)> _
    Public ReadOnly Property IsBeginningOfData() As Boolean Implements ICCCDataGrid.IsBeginningOfData
        Get
            If Me.m_DataGrid Is Nothing Then Return False
            ' A row index of 0 or less is the start.
            If Me.m_DataGrid.Row <= 0 Then Return True

            Dim i As Integer
            ' Within the first 10 rows, the earlier rows are scanned. If none of them holds a
            ' DataRow, the current row counts as the start. Example: Row 3 with rows 0 to 2 all
            ' lacking a DataRow gives True. Beyond row 10 the answer is False without scanning.
            If Me.m_DataGrid.Row <= 10 Then
                'grid following search will sort the items so need to loop through to check rows won't work
                For i = 0 To Me.m_DataGrid.Row - 1
                    If Me.m_DataGrid.GetRow(i).DataRow IsNot Nothing Then
                        Return False
                    End If
                Next

                Return True
            End If

            Return False

        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property IsEndOfData() As Boolean Implements ICCCDataGrid.IsEndOfData
        Get
            If Me.m_DataGrid Is Nothing Then
                Return False
            ElseIf Me.m_DataGrid.RowCount = 0 Then
                Return True
            Else
                Return (Me.m_DataGrid.Row >= Me.m_DataGrid.RowCount - 1)
            End If
        End Get
    End Property

    Public Sub MoveNext() Implements ICCCDataGrid.MoveNext
        If Me.m_DataGrid IsNot Nothing AndAlso Not Me.IsEndOfData Then
            ' Steps forward, then keeps stepping past rows with no SelectedRow until one is found
            ' or the end is reached. If the end is reached on such a row, the starting row is
            ' restored. An ArgumentOutOfRangeException from setting Row is swallowed, leaving the
            ' grid where it stopped; other exceptions are rethrown.
            Try
                Dim IntStartRow = Me.m_DataGrid.Row
                Me.m_DataGrid.Row += 1
                While Me.SelectedRow Is Nothing AndAlso Not IsEndOfData
                    Me.m_DataGrid.Row += 1
                End While
                'check if we have moved onto a blank row!
                If Me.SelectedRow Is Nothing AndAlso Me.IsEndOfData Then
                    Me.m_DataGrid.Row = IntStartRow
                End If
            Catch ex0 As System.ArgumentOutOfRangeException
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub

    Public Sub MoveNextPage()
        If Me.m_DataGrid IsNot Nothing Then
            Dim FirstVisibleRow = Me.m_DataGrid.FirstRow
            Dim LastVisibleRow = Me.m_DataGrid.LastVisibleRow(False)
            ' VisibleRows is the index distance between the first and last visible rows. Example:
            ' FirstRow 20 and LastVisibleRow 35 give 15.
            Dim VisibleRows = LastVisibleRow - FirstVisibleRow
            If Not Me.IsEndOfData Then
                Try
                    ' If the current row is above the second-to-last visible row, the first press
                    ' only moves to the bottom of the page. Otherwise it jumps a further
                    ' VisibleRows, capped at the last row. Example: with rows 20 to 35 visible,
                    ' Row 34 moves to 50, or to 44 when RowCount is 45.
                    If Me.m_DataGrid.Row < LastVisibleRow - 1 Then
                        're-position the 'current' row to the last visible row of the page
                        Me.m_DataGrid.Row = LastVisibleRow
                    Else
                        Dim MoveToIndex = LastVisibleRow + VisibleRows
                        If MoveToIndex >= Me.m_DataGrid.RowCount Then MoveToIndex = Me.m_DataGrid.RowCount - 1 'row index is zero based
                        Me.m_DataGrid.Row = MoveToIndex 'move to next page
                    End If
                Catch ex0 As System.ArgumentOutOfRangeException
                Catch ex As Exception
                    Throw
                End Try
            End If
        End If
    End Sub

    Public Sub MovePrevious() Implements ICCCDataGrid.MovePrevious
        ' Mirrors MoveNext: steps back past rows with no SelectedRow and restores the starting row
        ' if the beginning is reached without finding one.
        If Me.m_DataGrid IsNot Nothing AndAlso Not Me.IsBeginningOfData Then
            Try
                Dim IntStartRow = Me.m_DataGrid.Row
                Me.m_DataGrid.Row -= 1
                While Me.SelectedRow Is Nothing AndAlso Not IsBeginningOfData
                    Me.m_DataGrid.Row -= 1
                End While
                'check if we have moved onto a blank row!
                If Me.SelectedRow Is Nothing AndAlso Me.IsBeginningOfData Then
                    Me.m_DataGrid.Row = IntStartRow
                End If
            Catch ex0 As System.ArgumentOutOfRangeException
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub

    Public Sub MovePreviousPage()
        If Me.m_DataGrid IsNot Nothing Then
            Dim FirstVisibleRow = Me.m_DataGrid.FirstRow
            Dim VisibleRows = Me.m_DataGrid.LastVisibleRow(False) - FirstVisibleRow
            If Not Me.IsBeginningOfData Then
                Try
                    ' Mirrors MoveNextPage. If the current row is below the top visible row, it
                    ' moves there; otherwise it jumps back VisibleRows - 1, clamped at 0. Example:
                    ' FirstRow 20 with a span of 15 moves to row 6.
                    If Me.m_DataGrid.Row > FirstVisibleRow Then
                        're-position the 'current' row to the first visible row of the page
                        Me.m_DataGrid.Row = FirstVisibleRow
                    Else
                        Dim MoveToIndex = FirstVisibleRow - (VisibleRows - 1)
                        If MoveToIndex < 1 Then MoveToIndex = 0 'row index is 0 first row (so dont need + 1 confusing but is true)
                        Me.m_DataGrid.Row = MoveToIndex 'move to previous page
                    End If
                    ' Unlike MoveNextPage, this then steps back over rows with no SelectedRow. If
                    ' the beginning is reached on such a row, MoveFirst is called.
                    Do While Me.SelectedRow Is Nothing AndAlso (Not Me.IsBeginningOfData)
                        Me.m_DataGrid.Row -= 1
                    Loop
                    'check if we have moved onto a blank row at the beginning of the data
                    If Me.SelectedRow Is Nothing AndAlso Me.IsBeginningOfData Then Me.m_DataGrid.MoveFirst() '(the first row might be blank if it is a new row)
                Catch ex0 As System.ArgumentOutOfRangeException
                Catch ex As Exception
                    Throw
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reload the current row, To pick up any changes From the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReloadCurrentRowToShowChangedData() Implements ICCCDataGrid.ReloadCurrentRowToShowChangedData
        'Save current Row as the DataTable will change the row display order
        Dim savRow As FENSALIXDataRow
        ' The row object is held so the selection can be restored after the reload changes the
        ' display order.
        savRow = Me.SelectedRow
        'call base class function to do actual reload
        Me.ReloadSingleRowToShowChangedData(savRow)
        ' The selection is restored only when it no longer points at the same row object (a
        ' reference comparison). SetCurrentItem then searches the grid for it.
        If (Me.SelectedRow IsNot savRow) Then
            'Try and restore the selected row
            Me.SetCurrentItem(savRow)
        End If
    End Sub


#End Region

End Class
