Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Lists the columns of a data source, or of one of its linked sources, in a grid. Call Initialise
''' before use. Category mode and the invisible-columns option are read from the button and checkbox
''' state on every reload.
''' </summary>
Public Class FENSALIXAvailableColumnListNew

#Region "Events"

    Public Event SelectedColumnNameChanged As System.EventHandler
    Public Event ColumnClicked As EventHandler
    Public Event ColumnDoubleClicked As EventHandler

#End Region

#Region "Declarations"
    
    Protected m_AvailableColumns As ICCCAvailableColumnList
    Protected m_AvailableColumnsFilter As String
    Protected m_ExcludedColumns As List(Of String)

    Protected m_MainDataSource As FENSALIXDataSourceDataSet
    Protected m_DataView As FENSALIXDataViewDataSet
    Private m_blnSuppressColumnChangedEvent As Boolean = False

#End Region

#Region "Initialisation"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataLoadTimer = New System.Windows.Forms.Timer

        Me.btnAscending.Image = BrivaBexResourcesLibrary.SortAsc
        Me.btnCategories.Image = BrivaBexResourcesLibrary.Categories
        Me.chkShowInvisible.Image = BrivaBexResourcesLibrary.Eye

    End Sub

    ''' <summary>
    ''' Assigned in New after InitializeComponent. Because the field is WithEvents, the Tick handler
    ''' attaches at that assignment.
    ''' </summary>
    Friend WithEvents DataLoadTimer As System.Windows.Forms.Timer

    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal AvailableColumnsFilter As String, ByVal MultiSelect As Boolean, ByVal ChooseByCategory As Boolean)
        Initialise(AvailableColumns, Nothing, MultiSelect, ChooseByCategory, False, Nothing, Nothing, Nothing)
    End Sub

    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ExcludedColumns As List(Of String), ByVal MultiSelect As Boolean, ByVal ChooseByCategory As Boolean, ByVal AllowLinkedDataSourceColumns As Boolean, ByVal OptionalDataView As FENSALIXDataViewDataSet)
        Initialise(AvailableColumns, ExcludedColumns, MultiSelect, ChooseByCategory, AllowLinkedDataSourceColumns, OptionalDataView, Nothing, Nothing)
    End Sub
    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ExcludedColumns As List(Of String), ByVal MultiSelect As Boolean, ByVal ChooseByCategory As Boolean, ByVal AllowLinkedDataSourceColumns As Boolean, ByVal OptionalDataView As FENSALIXDataViewDataSet, ByVal OptionalAdditionalDataSource As FENSALIX_DataSource_LinkRow, ByVal OptionalAdditionalDataSourceHeading As String)

        Me.m_AvailableColumns = AvailableColumns
        Me.m_ExcludedColumns = ExcludedColumns
        Me.m_DataView = OptionalDataView
        InitialiseDataSourcePicker(AllowLinkedDataSourceColumns, OptionalAdditionalDataSource, OptionalAdditionalDataSourceHeading)

        If MultiSelect Then
            Me.grdSearch.AllowMultiSelect = True
        Else
            Me.grdSearch.AllowMultiSelect = False
        End If

        Me.ChooseByCategory = ChooseByCategory
        LoadColumnsForSelectedDataSource()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Always the main source, whatever the picker shows.
    ''' </summary>
    Public Function GetMainDataSource() As FENSALIXDataSourceDataSet
        Return FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, Nothing, Nothing)
    End Function

    Public Function GetSelectedDataSource() As FENSALIXDataSourceDataSet
        Return FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, SelectedLink, Nothing)
    End Function


    Public Sub LoadColumnsForSelectedDataSource()
        Dim DataSource As FENSALIXDataSourceDataSet = GetSelectedDataSource()
        If DataSource IsNot Nothing Then
            LoadColumnsForDataSource(DataSource)
        End If
    End Sub

    Private Sub InitialiseDataSourcePicker(ByVal AllowLinkedDataSources As Boolean,
                                           ByVal OptionalAdditionalDataSource As FENSALIX_DataSource_LinkRow,
                                           ByVal OptionalAdditionalDataSourceHeading As String)

        Dim ds As FENSALIXDataSourceDataSet = GetMainDataSource()
        Dim Lookup As FENSALIXLookup = FENSALIXDataSourceDataSet.GetDataSourceLinksLookup(ds)
        Me.cboDataSourcePicker.Lookup = Lookup
        ' ds.Links is read without a null check, so AvailableColumns must resolve to a data
        ' source.
        If ds.Links.Count > 0 AndAlso AllowLinkedDataSources <> False Then
            Me.cboDataSourcePicker.Enabled = True
        Else
            Me.cboDataSourcePicker.Enabled = False
        End If
        ' Guid.Empty stands for the main data source (see SelectedLinkIsMainDataSource). A
        ' selected link that no longer resolves to a data source falls back to it.
        If cboDataSourcePicker.SelectedValue Is Nothing Then
            cboDataSourcePicker.SelectedValue = Guid.Empty
        ElseIf GetSelectedDataSource() Is Nothing Then
            cboDataSourcePicker.SelectedValue = Guid.Empty
        End If

        ' This load runs before Initialise applies its ChooseByCategory argument, so it uses the
        ' previous mode. Initialise reloads afterwards.
        LoadColumnsForSelectedDataSource()
        ' Visibility is only applied here, so changing AllowShowInvisibleColumns after Initialise
        ' has no effect until Initialise runs again.
        Me.chkShowInvisible.Visible = m_AllowShowInvisibleColumns
    End Sub

    <Browsable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedLink As FENSALIX_DataSource_LinkRow
        Get
            Return cboDataSourcePicker.GetSelectedRow(Of FENSALIX_DataSource_LinkRow)()
        End Get
        Set(value As FENSALIX_DataSource_LinkRow)
            Me.cboDataSourcePicker.SetSelectedRow(value, False)
        End Set
    End Property

    <Browsable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelectedLinkID As Guid?
        Get
            ' Guid.Empty, not Nothing, is returned when no link is chosen. Callers can therefore
            ' compare against Guid.Empty directly.
            If SelectedLink Is Nothing Then
                Return Guid.Empty
            Else
                Return SelectedLink.DataSourceLinkID
            End If
        End Get
    End Property

    <Browsable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelectedLinkIsMainDataSource() As Boolean
        Get
            Return SelectedLinkID.GetValueOrDefault() = Guid.Empty
        End Get
    End Property

    <Browsable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelectedDataSourceColumn() As FENSALIX_DataSource_ColumnRow
        Get
            ' Nothing is returned when no row is selected or the selected row is not a column row,
            ' such as a category row.
            Return TryCast(Me.grdSearch.SelectedRow, FENSALIX_DataSource_ColumnRow)
        End Get
    End Property

    <Browsable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ChooseByCategory As Boolean
        Get
            ' Category mode has no field of its own. It is stored as the state of the two buttons,
            ' and the button for the active mode is disabled.
            Return Not btnCategories.Enabled
        End Get
        Set(Value As Boolean)
            ' This is compared before the buttons change, because the getter reads their state.
            Dim blnChanged As Boolean = Value <> ChooseByCategory
            btnCategories.Enabled = Not Value
            btnAscending.Enabled = Value
            ' Before the handle exists, only the buttons are set. Initialise loads the columns
            ' itself afterwards.
            If Me.Created Then
                If blnChanged Then
                    LoadColumnsForSelectedDataSource()
                End If
            End If
        End Set
    End Property
    Private m_AllowShowInvisibleColumns As Boolean = True
    <ComponentModel.DefaultValue(True),
    ComponentModel.Description("Make the tickbox that lets the user look at Invisible Columns available. NOTE: It stays visible at design time, it will be made visible/invisible at runtime.")>
    Public Property AllowShowInvisibleColumns As Boolean
        Get
            Return m_AllowShowInvisibleColumns
        End Get
        Set(Value As Boolean)
            m_AllowShowInvisibleColumns = Value
        End Set
    End Property
#End Region

#Region "Code to manage Buttons"

    Private Sub btnAscending_Click(sender As Object, e As EventArgs) Handles btnAscending.Click
        ChooseByCategory = False
        EnsureFirstRowSelected()
        grdSearch.Focus()
    End Sub

    Private Sub btnCategories_Click(sender As Object, e As EventArgs) Handles btnCategories.Click
        ChooseByCategory = True
        EnsureFirstRowSelected()
        grdSearch.Focus()
    End Sub

    Public Sub EnsureFirstRowSelected()
        If ChooseByCategory Then
            ' Category mode groups the rows, so selection starts at row 1 instead of row 0.
            grdSearch.SelectedRowNumber = 1
            grdSearch.DataGrid.EnsureVisible(0, grdSearch.DataGrid.RootTable.Columns(0))
        Else
            grdSearch.SelectedRowNumber = 0
        End If
    End Sub

    Private Sub btnInvisible_Click(sender As Object, e As EventArgs) Handles chkShowInvisible.CheckedChanged
        LoadColumnsForSelectedDataSource()
    End Sub

    Private Sub cboDataSourcePicker_ValueChanged(sender As Object, e As EventArgs) Handles cboDataSourcePicker.SelectedValueChanged
        'Reload columns for picked Data Source
        If Me.Created Then
            If Not m_blnSuppressColumnChangedEvent Then
                ' A cleared picker goes back to the main data source instead of loading an empty
                ' list.
                If FENSALIXBlankLibrary.IsBlank(cboDataSourcePicker.SelectedValue) Then
                    cboDataSourcePicker.SelectedValue = Guid.Empty
                Else
                    LoadColumnsForSelectedDataSource()
                End If
            End If
        End If
    End Sub

#End Region

#Region "Support Routine to Populate grid with its columns"

    ''' <summary>
    ''' Called by the search grid to return a table that contain the columns to be displayed and matches the given search values.
    ''' </summary>
    ''' <param name="tblDSColumns">Data Source Column table to be searched.</param>
    ''' <param name="vDSColumns">Data View object that will soon be returned and added to the grid to search.</param>
    ''' <param name="HasBeenInitialised">A Boolean flag telling this routine if this is the first time being called before or has something already happened to vDSColumns that already holds a display.</param>
    ''' <param name="strSearch">A string containing the current text in the search box.</param>
    ''' <param name="UseCategories">Boolean flag to say if the user has selected the option to show columns by category.</param>
    ''' <param name="HideInvisibleColumns">Do we display invisible columns to the user.</param>
    ''' <param name="DataView">The Data View the user is currently looking at/editing.</param>
    ''' <param name="ExcludedColumns">List of column names that cannot be returned (Cannot add a column to a view that has already been selected).</param>
    ''' <param name="TypeToFilterOn">Optionally filter only on a particular type of column.</param>
    ''' <remarks></remarks>
    Public Shared Sub UpdateViewForDataSourceColumns(ByVal tblDSColumns As FENSALIX_DataSource_ColumnDataTable, ByVal vDSColumns As FENSALIXDataViewDataSet, ByVal HasBeenInitialised As Boolean, ByVal strSearch As String, ByVal UseCategories As Boolean, ByVal HideInvisibleColumns As Boolean, ByVal DataView As FENSALIXDataViewDataSet, ByVal ExcludedColumns As List(Of String), ByVal TypeToFilterOn As String)

        tblDSColumns.UpdateColumnCategoryText()

        If HasBeenInitialised = False Then
            ' Column layout and the default sort are built only on the first load, so later
            ' reloads keep the user's widths and sort.
            vDSColumns.Columns.EnsureColumnIsSelected(True, False, tblDSColumns.CaptionColumn).ColumnWidth = 300
            Dim col As FENSALIX_DataView_ColumnRow = vDSColumns.Columns.EnsureColumnIsSelected(True, False, tblDSColumns.DescriptiveTextColumn)
            col.UseIndicatorIcon = True
            col.Caption = " " ' Creating a column with no heading text so this shows up in the column chooser
            col.ColumnWidth = 25
            vDSColumns.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblDSColumns.CaptionColumn)
        End If

        ' Earlier search text is removed first, so successive searches do not stack up as AND
        ' filters.
        vDSColumns.Filters.RemoveAllSearchExpressions()

        strSearch = Trim(strSearch)

        ' While searching, grouping is turned off so matches show as one flat list.
        If Len(strSearch) > 0 Then
            vDSColumns.Filters.AddRow(LogicAndOr.[And], tblDSColumns.CaptionColumn, FilterOperator.OperatorLike, strSearch, False).SearchForFactor = 3
            vDSColumns.Filters.AddRow(LogicAndOr.[And], tblDSColumns.DescriptiveTextColumn, FilterOperator.OperatorLike, strSearch, False)
            UseCategories = False
        End If
        If UseCategories Then
            Dim GroupByCol As FENSALIX_DataView_ColumnRow = vDSColumns.Columns.EnsureColumnIsSelected(True, False, tblDSColumns.ColumnCategoryTextColumn)
            GroupByCol.ColumnTotalAggregationTypeID = AggregateFunction.GroupBy
            GroupByCol.Caption = "Category"
        Else
            ' When not grouping, the category column is kept but hidden and ungrouped, so
            ' switching modes only changes these flags.
            Dim GroupByCol As FENSALIX_DataView_ColumnRow = vDSColumns.Columns.EnsureColumnIsSelected(False, False, tblDSColumns.ColumnCategoryTextColumn)
            GroupByCol.ColumnTotalAggregationTypeID = Nothing
            GroupByCol.IsVisible = False
        End If

        'Remove any Columns that are not valid for the Data View or have been excluded.
        Dim ColumnNamesToIgnore As List(Of String) = GetHiddenColumns(tblDSColumns, DataView)
        ' GetHiddenColumns returns a new list, so adding to it leaves the caller's ExcludedColumns
        ' unchanged.
        If ExcludedColumns IsNot Nothing Then
            ColumnNamesToIgnore.AddRange(ExcludedColumns)
        End If
        vDSColumns.Filters.SetOrRemoveColumnFilter(tblDSColumns.DataSourceColumnNameColumn, ColumnNamesToIgnore, FilterOperator.OperatorNotInList)

        If HideInvisibleColumns Then
            vDSColumns.Filters.SetColumnFilter(tblDSColumns.IsVisibleColumn, True)
        Else
            vDSColumns.Filters.RemoveColumnFilter(tblDSColumns.IsVisibleColumn)
        End If

        ' LoadColumnsForDataSource always passes Nothing here.
        vDSColumns.Filters.SetOrRemoveColumnFilter(tblDSColumns.CodeDataTypeColumn, TypeToFilterOn, FilterOperator.OperatorEquals)
    End Sub


    ''' <summary>
    ''' Called to create a list of Data Source Columns that should no longer appear in the list.
    ''' </summary>
    ''' <param name="t">Data Source Column table to be searched.</param>
    ''' <param name="DataView">The Data View the user is currently looking at/editing.</param>
    ''' <returns>List of Column Names of Columns that should not be returned because they can no longer be re-selected with the Data View the user is editing.</returns>
    ''' <remarks></remarks>
    Private Shared Function GetHiddenColumns(ByVal t As FENSALIX_DataSource_ColumnDataTable, ByVal DataView As FENSALIXDataViewDataSet) As List(Of String)
        'Iterate through the Available Columns to create a list that should no longer to appear in the list.
        Dim ColumnsToHide As New List(Of String)
        For Each col As ICCCAvailableColumn In t.Select()
            ' Columns that the current data view can no longer accept are filtered out by name.
            If Not FENSALIXDataViewDataSet.IsValidAvailableColumn(col, DataView) Then
                ColumnsToHide.Add(col.ColumnName)
            End If
        Next
        Return ColumnsToHide
    End Function

#End Region

#Region "Data Loading"

    ''' <summary>
    ''' This is called when the columns of a source need to be added to the grid below.
    ''' </summary>
    ''' <param name="DataSource">Data Source containing the Columns to be added.</param>
    Public Sub LoadColumnsForDataSource(ByVal DataSource As FENSALIXDataSourceDataSet)

        'Load Some Data
        Dim tblSearchDSColumns As FENSALIX_DataSource_ColumnDataTable = DataSource.Columns
        Dim vSearchDSColumns As FENSALIXDataViewDataSet = Me.grdSearch.GetView(tblSearchDSColumns)

        ' This equals ChooseByCategory, since the setter keeps btnAscending enabled exactly when
        ' category mode is on.
        Dim UseCategories As Boolean = btnAscending.Enabled
        ' Invisible columns stay hidden when the option is disallowed, even if the checkbox was
        ' left ticked.
        Dim HideInvisibleColumns As Boolean = Not m_AllowShowInvisibleColumns OrElse Not Me.chkShowInvisible.Checked

        grdSearch.AutoFindColumn = tblSearchDSColumns.CaptionColumn

        UpdateViewForDataSourceColumns(tblSearchDSColumns, vSearchDSColumns, Me.grdSearch.GetHasBeenInitialised(), Me.txtSearch.Text, UseCategories, HideInvisibleColumns, m_DataView, m_ExcludedColumns, Nothing)

        Me.grdSearch.SetDataSource(tblSearchDSColumns, vSearchDSColumns)

    End Sub


#End Region

#Region "Data Grid Code"

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If Me.Created Then
            ' Each keystroke restarts the 500 ms timer. For example, four keys typed 200 ms apart
            ' cause one reload, 500 ms after the fourth.
            StartTimer(500)
            ' The selection is reset at once, before the delayed reload filters the list.
            grdSearch.SelectedRowNumber = 0
        End If
    End Sub

    Private Sub StartTimer(ByVal Interval As Integer)
        DataLoadTimer.Stop()
        DataLoadTimer.Interval = Interval
        DataLoadTimer.Start()
    End Sub

    Private Sub DataLoadTimer_Tick(sender As Object, e As EventArgs) Handles DataLoadTimer.Tick
        ' Stopped here so that one burst of typing gives exactly one reload.
        DataLoadTimer.Stop()
        LoadColumnsForSelectedDataSource()
    End Sub

    Private Sub txtSearch_ButtonClick(sender As Object, e As EventArgs) Handles txtSearch.ButtonClick
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' Arrow and Enter keys are taken over only while a row is selected. Otherwise they reach
        ' the text box as normal.
        If grdSearch.SelectedRowNumber >= 0 Then
            Select Case e.KeyCode
                Case Keys.Down
                    grdSearch.MoveNext()
                    e.Handled = True
                    Exit Sub
                Case Keys.Up
                    grdSearch.MovePrevious()
                    e.Handled = True
                    Exit Sub
            End Select
            ' Enter raises both events, so a handler of either one treats Enter as choosing the
            ' column. SuppressKeyPress stops the text box, which accepts Return, from also acting
            ' on the key.
            If e.KeyCode = Keys.Return Then
                RaiseEvent ColumnClicked(Me, New EventArgs)
                RaiseEvent ColumnDoubleClicked(Me, New EventArgs)
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    Private Sub grdSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles grdSearch.GridKeyDown
        If grdSearch.SelectedRowNumber >= 0 Then
            Select Case e.KeyCode
                ' The grid's Enter behaves the same as Enter in the search box.
                Case Keys.Enter
                    RaiseEvent ColumnClicked(Me, New EventArgs)
                    RaiseEvent ColumnDoubleClicked(Me, New EventArgs)
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Exit Sub
            End Select
            ' Shift+F1 is swallowed even when the selected row is not a column, so nothing else
            ' acts on it.
            If e.Shift AndAlso e.KeyCode = Keys.F1 Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim R As FENSALIX_DataSource_ColumnRow = Me.SelectedDataSourceColumn
                If R IsNot Nothing Then
                    FENSALIXMessagePresentation.ShowFieldInfo(Me, "", Nothing, Nothing, R, Nothing, FieldPermissions.FieldDataHidden, Nothing)
                End If
            End If
        End If
    End Sub

#End Region

End Class
