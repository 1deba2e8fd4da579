Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

''' <summary>
''' A UserControl to display a list of available columns
''' </summary>
''' <remarks></remarks>
<ToolboxItem(True)> <DesignTimeVisible(True)>
Public Class FENSALIXAvailableColumnList
    Inherits CCCbaseSystemUserControl


#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The list's columns (the design-time layout's were lost with the control's .resx).
        If GridAvailableColumns.RootTable.Columns.Count = 0 Then
            For Each Key As String In {"Caption", "ColumnName", "IsVisible", "DescriptiveText"}
                GridAvailableColumns.RootTable.Columns.Add(Key)
            Next
        End If

        GridAvailableColumns.ImageList = FENSALIXImageStore.ImageList
        btnAscending.Image = BrivaBexResourcesLibrary.SortAsc
        btnCategories.Image = BrivaBexResourcesLibrary.Categories
        chkShowInvisible.Image = BrivaBexResourcesLibrary.Eye
    End Sub
#End Region

    ''' <summary>
    ''' Returns the Grid Used in this Control
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property DataGrid As GridEX
        Get
            Return Me.GridAvailableColumns
        End Get
    End Property

    Public Event SelectedColumnNameChanged As EventHandler
    Public Event ColumnClicked As EventHandler
    Public Event ColumnDoubleClicked As EventHandler

    ' We only have to load the list of available columns once.  No matter how many times we use this control.
    Protected m_AvailableColumns As FENSALIX_DataView_ColumnDataTable
    Protected m_AvailableColumnsFilter As String

    ' A list of columns we don't want to allow the system to present to the user as available column
    Protected m_ExcludedColumns As List(Of String)

    ' If we need to load available columns from linked data source tables, we need this object to store them
    Protected m_MainDataSource As FENSALIXDataSourceDataSet

    ' If this is for defining a view, we need this section to indicate which columns can be made available/editable.
    Protected m_DataView As FENSALIXDataViewDataSet

    ''' <summary>
    ''' The UI can be in multiple states which require different data to be setup within the selected columns combo-box
    ''' </summary>
    ''' <param name="AvailableColumns"></param>
    ''' <param name="AvailableColumnsFilter"></param>
    ''' <param name="MultiSelect"></param>
    ''' <param name="ChooseByCategory"></param>
    ''' <remarks></remarks>
    Public Sub Initialise(ByVal AvailableColumns As FENSALIX_DataView_ColumnDataTable, _
    ByVal AvailableColumnsFilter As String, ByVal MultiSelect As Boolean, ByVal ChooseByCategory As Boolean)

        m_AvailableColumns = AvailableColumns
        m_AvailableColumnsFilter = AvailableColumnsFilter

        ' The DataTable overload binds the given table directly, so there is nothing to pick.
        DataSourcePickerPanel.Visible = False

        ' We need to set the data member in case someone has called setup on the control previously
        Me.GridAvailableColumns.RootTable.Columns("ColumnName").DataMember = "DataViewColumnName"

        ' The filter string is applied as given, with no sort order.
        Dim DefaultView As New DataView(AvailableColumns, _
                m_AvailableColumnsFilter, "", DataViewRowState.CurrentRows)
        FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(GridAvailableColumns, DefaultView, "")

        If MultiSelect Then
            GridAvailableColumns.SelectionMode = SelectionMode.MultipleSelectionSameTable
        Else
            GridAvailableColumns.SelectionMode = SelectionMode.SingleSelection
        End If
        Me.ChooseByCategory = ChooseByCategory
    End Sub
    ''' <summary>
    ''' The UI can be in multiple states which require different data to be setup within the selected columns combo-box
    ''' </summary>
    Public Sub Initialise(ByVal MainDataSource As FENSALIXDataSourceDataSet, _
                          ByVal ExcludedColumns As List(Of String), _
                          ByVal MultiSelect As Boolean, _
                          ByVal ChooseByCategory As Boolean, _
                          ByVal AllowLinkedDataSourceColumns As Boolean, _
                          ByVal OptionalDataView As FENSALIXDataViewDataSet)
        Initialise(MainDataSource, ExcludedColumns, MultiSelect, ChooseByCategory, AllowLinkedDataSourceColumns, OptionalDataView, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The UI can be in multiple states which require different data to be setup within the selected columns combo-box
    ''' </summary>
    Public Sub Initialise(ByVal MainDataSource As FENSALIXDataSourceDataSet, _
                          ByVal ExcludedColumns As List(Of String), _
                          ByVal MultiSelect As Boolean, _
                          ByVal ChooseByCategory As Boolean, _
                          ByVal AllowLinkedDataSourceColumns As Boolean, _
                          ByVal OptionalDataView As FENSALIXDataViewDataSet, _
                          ByVal OptionalAdditionalDataSource As FENSALIX_DataSource_LinkRow, _
                          ByVal OptionalAdditionalDataSourceHeading As String)
        Dim ChangingPrimaryDataSource As Boolean = False
        If m_MainDataSource Is Nothing OrElse
            (m_MainDataSource.DataSourceRow.DataSourceID <> MainDataSource.DataSourceRow.DataSourceID) Then
            ChangingPrimaryDataSource = True
        End If
        If (cboDataSourcePicker.Value Is Nothing) AndAlso (cboDataSourcePicker.DataSource Is Nothing) Then
            ChangingPrimaryDataSource = True
        End If

        m_MainDataSource = MainDataSource
        m_ExcludedColumns = ExcludedColumns
        m_DataView = OptionalDataView

        ' We need to set the data member to match the underlying datatype in case someone has called setup on the control previously
        ' All Data Source use the ColumnName Property
        Me.GridAvailableColumns.RootTable.Columns("ColumnName").DataMember = "ColumnName"

        If ChangingPrimaryDataSource Then
            ' This branch does no direct reload. The list is rebuilt by
            ' cboDataSourcePicker_ValueChanged if setting Value to Guid.Empty raises it. Otherwise
            ' it is rebuilt by RefreshList once the control becomes visible.
            InitialiseDataSourcePicker(MainDataSource, AllowLinkedDataSourceColumns, OptionalAdditionalDataSource, OptionalAdditionalDataSourceHeading)
        Else
            RefreshList_RefreshAll()
        End If

        If MultiSelect Then
            GridAvailableColumns.SelectionMode = SelectionMode.MultipleSelectionSameTable
        Else
            GridAvailableColumns.SelectionMode = SelectionMode.SingleSelection
        End If
        Me.ChooseByCategory = ChooseByCategory
    End Sub

    Private Sub InitialiseDataSourcePicker(ByVal MainDataSource As FENSALIXDataSourceDataSet, _
                                           ByVal AllowLinkedDataSourceColumns As Boolean, _
                                           ByVal OptionalAdditionalDataSource As FENSALIX_DataSource_LinkRow, _
                                           ByVal OptionalAdditionalDataSourceHeading As String)
        Dim dtNewDataSourceList As FENSALIX_DataSource_LinkDataTable = FENSALIXDataSourceDataSet.GetDataSourceLinks(MainDataSource, False)
        ' The drop-down columns are added only on the first call. Repeated Initialise calls reuse
        ' them instead of adding duplicates.
        If Me.cboDataSourcePicker.DropDownList.Columns.Count = 0 Then
            Me.cboDataSourcePicker.ValueMember = "DataSourceLinkID"
            Me.cboDataSourcePicker.DisplayMember = "ParentDataSourceLinkCaption"
            Me.cboDataSourcePicker.DropDownList.Columns.Add("DataSourceLinkID", Janus.Windows.GridEX.ColumnType.Text, EditType.NoEdit).Visible = False
            Dim col1 As GridEXColumn = Me.cboDataSourcePicker.DropDownList.Columns.Add("ParentDataSourceLinkCaption", Janus.Windows.GridEX.ColumnType.Text, EditType.NoEdit)
            col1.Caption = "Data Source"
            Dim Col2 = Me.cboDataSourcePicker.DropDownList.Columns.Add("Description", Janus.Windows.GridEX.ColumnType.Text, EditType.NoEdit)
            Col2.Caption = Nothing
            Col2.Visible = False
            Dim GRP = cboDataSourcePicker.DropDownList.Groups.Add(Col2)

            Me.cboDataSourcePicker.DropDownList.RowHeaders = InheritableBoolean.False
            Me.cboDataSourcePicker.DropDownList.ColumnHeaders = InheritableBoolean.False
            Me.cboDataSourcePicker.DropDownList.RowHeight = 19
            Me.cboDataSourcePicker.DropDownList.SortKeys.Add(col1)
            GRP.GroupPrefix = ""
        End If

        ' This changes the Description of the matching row in the freshly fetched link table
        ' before it is bound.
        If OptionalAdditionalDataSource IsNot Nothing Then
            For Each row As FENSALIX_DataSource_LinkRow In dtNewDataSourceList
                If row.DataSourceLinkID = OptionalAdditionalDataSource.DataSourceLinkID Then
                    row.Description = OptionalAdditionalDataSourceHeading
                End If
            Next
        End If

        Me.cboDataSourcePicker.SetDataBinding(dtNewDataSourceList, "")
        ' Guid.Empty stands for the main data source itself. RefreshList_ReloadAvailableColumns
        ' tests for exactly this value before looking up a linked source.
        cboDataSourcePicker.Value = Guid.Empty
        ' A single entry offers no choice, so the picker stays hidden unless linked columns are
        ' allowed and there are at least two entries.
        If AllowLinkedDataSourceColumns AndAlso (dtNewDataSourceList.Count > 1) Then
            DataSourcePickerPanel.Visible = True
        Else
            DataSourcePickerPanel.Visible = False
        End If

        ' AllowShowInvisibleColumns is applied only here. Changing it later has no effect until
        ' the picker is initialised again.
        chkShowInvisible.Visible = m_AllowShowInvisibleColumns
        If m_AllowShowInvisibleColumns Then
            ' Shift the search textbox over to make room
            txtSearch.Width = chkShowInvisible.Left - txtSearch.Left - 2
        Else
            ' Stretch the search textbox over the hidden tickbox
            txtSearch.Width = chkShowInvisible.Left - txtSearch.Left + chkShowInvisible.Width
        End If
    End Sub

    ''' <summary>
    ''' Use this Property to indicate to this control whether you want it to display data by category or in a list
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property ChooseByCategory As Boolean
        Get
            ' The mode is held in button state. The disabled button marks the active mode, so
            ' btnCategories is disabled while grouping by category.
            ' RefreshList_RefreshGridSettings reads btnAscending.Enabled for the same fact.
            Return (Not (Me.btnCategories.Enabled))
        End Get
        Set(ByVal value As Boolean)
            Me.btnCategories.Enabled = Not (value)
            Me.btnAscending.Enabled = value
            If Me.Created Then RefreshList()
        End Set
    End Property

    ''' <summary>
    ''' Defines whether we are showing the Caption or the DataSourceColumnName, in the Available Columns List
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <ComponentModel.DefaultValue(True), ComponentModel.Description("When TRUE displays the Caption of the column in the Grid of Available columns. When FALSE displays the DataSourceColumnName")> _
    Public Property ShowDataSourceCaption As Boolean
        Get
            Return Me.GridAvailableColumns.RootTable.Columns("Caption").Visible
        End Get
        Set(ByVal value As Boolean)
            Me.GridAvailableColumns.RootTable.Columns("Caption").Visible = value
            Me.GridAvailableColumns.RootTable.Columns("ColumnName").Visible = Not (value)
        End Set
    End Property

    ''' <summary>
    ''' Every visibility change refreshes the list and reapplies the standard grid appearance.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Created Then RefreshList()
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.GridAvailableColumns)
    End Sub

    Private Sub btnAscending_Click(sender As Object, e As EventArgs) Handles btnAscending.Click
        ChooseByCategory = False
        EnsureFirstRowSelected()
    End Sub

    Private Sub btnCategories_Click(sender As Object, e As EventArgs) Handles btnCategories.Click
        ChooseByCategory = True
        EnsureFirstRowSelected()
    End Sub

    Private Sub btnInvisible_Click(sender As Object, e As EventArgs) Handles chkShowInvisible.CheckedChanged
        RefreshList()
    End Sub

    Private Sub cboDataSourcePicker_ValueChanged(sender As Object, e As EventArgs) Handles cboDataSourcePicker.ValueChanged
        ' Changes made while the list itself is refreshing are ignored, so a reload cannot trigger
        ' a nested reload.
        If Me.Created AndAlso (m_blnSuppressColumnChangedEvent = False) Then
            RefreshList_RefreshAll()
            EnsureFirstRowSelected()
        End If
    End Sub

    ''' <summary>
    ''' This routine is used for refreshing the screen.  To be used when its useful to refresh the screen without requerying the available columns list.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshList()
        ' After the DataTable overload, m_AvailableColumns stays set. From then on, refreshing
        ' only reapplies grouping and filters and never reloads from a data source, because
        ' nothing here clears it.
        If m_AvailableColumns IsNot Nothing Then
            RefreshList_RefreshGridSettings()
        Else
            RefreshList_RefreshAll()
        End If
    End Sub
    Private Sub RefreshList_RefreshGridSettings()
        If Me.GridAvailableColumns.DataSource IsNot Nothing Then
            m_blnSuppressColumnChangedEvent = True

            ' btnAscending is enabled exactly while ChooseByCategory is True. Groups are cleared
            ' first so repeated refreshes never stack a second category group.
            If btnAscending.Enabled = True Then
                'Category Both Ways, but only Group if Ascending Checked
                Me.GridAvailableColumns.RootTable.Groups.Clear()
                Dim grp As GridEXGroup = Me.GridAvailableColumns.RootTable.Groups.Add("ColumnCategoryText", SortOrder.Ascending)
                grp.AllowRemove = False ' should show group captions
                grp.GroupPrefix = ""
            Else
                Me.GridAvailableColumns.RootTable.Groups.Clear()
            End If
            Me.GridAvailableColumns.RootTable.ColumnHeaders = InheritableBoolean.True

            ' Create the dynamic filter
            Dim listFilters As New List(Of GridEXFilterCondition)

            ' The IsVisible = True condition applies unless the tickbox is both shown and ticked.
            ' A hidden tickbox always filters out invisible columns.
            If chkShowInvisible.Visible = False OrElse chkShowInvisible.Checked = False Then
                Dim col As GridEXColumn = Me.GridAvailableColumns.RootTable.Columns("IsVisible")
                ' add a filter condition to the filter
                listFilters.Add(New GridEXFilterCondition(col, ConditionOperator.Equal, True))
            End If
            ' The search matches Caption with Contains, even when ShowDataSourceCaption is False
            ' and ColumnName is the column on screen.
            If Len(txtSearch.Text) > 0 Then
                ' add the search filter
                Dim col As GridEXColumn = Me.GridAvailableColumns.RootTable.Columns("Caption")
                listFilters.Add(New GridEXFilterCondition(col, ConditionOperator.Contains, txtSearch.Text))
            End If

            ' Apply Filter Grid by Grid.
            If listFilters.Count = 0 Then
                Me.GridAvailableColumns.RootTable.FilterCondition = Nothing
            ElseIf listFilters.Count = 1 Then
                Me.GridAvailableColumns.RootTable.FilterCondition = listFilters(0)
            Else
                Dim filtercombined As New GridEXFilterCondition
                For Each filter As GridEXFilterCondition In listFilters
                    filtercombined.AddCondition(filter)
                Next
                Me.GridAvailableColumns.RootTable.FilterCondition = filtercombined
            End If

            m_blnSuppressColumnChangedEvent = False
        End If
    End Sub
    Private Sub RefreshList_ReloadAvailableColumns()
        ' Create the data
        Dim listCols As New List(Of ICCCAvailableColumn)()

        If Equals(cboDataSourcePicker.Value, Guid.Empty) Then
            For Each col As ICCCAvailableColumn In m_MainDataSource.GetAllColumns
                ' Apply Filtering
                If ShouldColumnBeAvailable(col) Then listCols.Add(col)
            Next
        Else
            Dim linkrow As FENSALIX_DataSource_LinkRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(cboDataSourcePicker.SelectedItem), FENSALIX_DataSource_LinkRow)
            If linkrow IsNot Nothing Then
                Dim datbs As String = m_MainDataSource.DataSourceDefinitionDatabaseName
                ' Get the Parent Data Source Link or datasource to pull out the columns from
                Dim dtsParentTable As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(linkrow.ParentDataSourceID.GetValueOrDefault, datbs, Nothing, Nothing)
                If dtsParentTable IsNot Nothing Then
                    For Each col As ICCCAvailableColumn In dtsParentTable.GetAllColumns
                        Dim colx As ICCCAvailableColumn = New FENSALIXDataSourceLinkedAvailableColumn(m_MainDataSource.DataSourceRow.DataSourceID.GetValueOrDefault, linkrow, col)
                        ' Validity is checked on both the parent column and the linked wrapper.
                        ' The exclusion list is matched only against the wrapper's ColumnName, not
                        ' the parent column's own name.
                        If ShouldColumnBeAvailable(col, False) AndAlso ShouldColumnBeAvailable(colx, True) Then
                            listCols.Add(colx)
                        End If
                    Next
                End If
            End If
        End If

        Call FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(GridAvailableColumns, listCols, "")
    End Sub
    Private Sub RefreshList_RefreshAll()
        m_blnSuppressColumnChangedEvent = True
        RefreshList_RefreshGridSettings()
        m_blnSuppressColumnChangedEvent = True
        RefreshList_ReloadAvailableColumns()
        m_blnSuppressColumnChangedEvent = False
    End Sub
    Protected Function ShouldColumnBeAvailable(col As ICCCAvailableColumn, ShouldCheckExcludedColumnsName As Boolean) As Boolean
        '=========================================
        ''''if it's on the list of excluded columns
        '=========================================
        Dim ReturnValue As Boolean = True
        If ShouldCheckExcludedColumnsName Then
            If m_ExcludedColumns IsNot Nothing Then
                ReturnValue = Not (m_ExcludedColumns.Contains(col.ColumnName))
            End If
        End If
        '=========================================
        ''''if it's a dataView_Column marked as invalid
        '=========================================
        If ReturnValue Then
            ReturnValue = FENSALIXDataViewDataSet.IsValidAvailableColumn(col, m_DataView)
        End If
        Return ReturnValue
    End Function
    Protected Function ShouldColumnBeAvailable(col As ICCCAvailableColumn) As Boolean
        Return ShouldColumnBeAvailable(col, True)
    End Function

    ''' <summary>
    ''' Gets a reference to the DataViewColumn_Rows (or ICCCAvailableColumn(s)) selected within the SelectedColumns Combo-Box.
    ''' </summary>
    ''' <returns>Array of ICCCAvailableColumn objects</returns>
    ''' <remarks>Support multi-select, and retrieve multiple columns. This is useful in Privacy Access Matrix (multiselect false so array size one). It is useful in Actions Tab (Allow You to Delete Multiple Columns from View)</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Function GetSelectedItems() As ICCCAvailableColumn()
        Dim listItems As New List(Of ICCCAvailableColumn)
        ' Rows bound from a DataView column table are mapped to their AvailableColumn. Any other
        ' bound item is taken as an ICCCAvailableColumn directly.
        For Each objItem As Object In FENSALIXJanusGridExLibrary.GetDataItemsFromSelectedItems(Me.GridAvailableColumns.SelectedItems)
            Dim objRow As FENSALIX_DataView_ColumnRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(objItem), FENSALIX_DataView_ColumnRow)
            Dim objColumn As ICCCAvailableColumn = Nothing
            If objRow IsNot Nothing Then
                objColumn = objRow.AvailableColumn
            Else
                objColumn = TryCast(objItem, ICCCAvailableColumn)
            End If
            If objItem IsNot Nothing Then listItems.Add(objColumn)
        Next
        Return listItems.ToArray
    End Function
    ''' <summary>
    ''' Gets and Sets multiple columns selected within the SelectedColumns Combo-Box
    ''' </summary>
    ''' <remarks>Support multi-select, and retrieve multiple columns. This is useful in Privacy Access Matrix (multiselect false so array size one). It is useful in Actions Tab (Allow You to Delete Multiple Columns from View)</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnList As String
        Get
            Dim Cols As ICCCAvailableColumn() = Me.GetSelectedItems
            ' An empty string means "no restriction". It is returned both when nothing is selected
            ' and when every row is selected (Count equals the selection size). The setter mirrors
            ' this: a blank value selects every row.
            If Cols Is Nothing OrElse Cols.Length = 0 OrElse Count = Cols.Length Then
                Return ""
            Else
                Dim SB As New System.Text.StringBuilder
                For Each Col As ICCCAvailableColumn In Cols
                    If SB.Length > 0 Then
                        SB.Append(",")
                    End If
                    SB.Append(Col.ColumnName)
                Next
                Return SB.ToString
            End If
        End Get
        Set(ByVal value As String)
            ' This reads m_AvailableColumns, which only the DataTable overload of Initialise sets.
            ' After the data-source overload alone, it is Nothing here.
            Dim dtAvailableColumns As FENSALIX_DataView_ColumnDataTable = m_AvailableColumns
            If FENSALIXBlankLibrary.IsBlank(value) Then
                FENSALIXJanusGridExLibrary.SelectItemsFromRowCollection(Me.GridAvailableColumns, dtAvailableColumns.Select())
            Else
                ' Method 1) Determine Selected Column.
                value = (New TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET).FormatFilterInListValue(GetType(String), value, True, Nothing, True)
                ' The list is formatted into a SQL-style IN list and matched against
                ' DataViewColumnName. For example, "A,B" selects the rows whose DataViewColumnName
                ' is A or B.
                FENSALIXJanusGridExLibrary.SelectItemsFromRowCollection(Me.GridAvailableColumns, _
                                             dtAvailableColumns.Select("[DataViewColumnName] IN " & value))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Queries whether there are any rows within the AvailableColumnsList.
    ''' </summary>
    ''' <remarks>Use this function if you need to detect whether to Enable/Disable buttons, for instance rather than oding beep to stop doing something on mouse move.</remarks>
    Public ReadOnly Property Count As Integer
        Get
            Return GridAvailableColumns.RecordCount
        End Get
    End Property

    ''' <summary>
    ''' Gets and Sets The selected column name.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedColumnName As String
        Get
            ' A bound ICCCAvailableColumn item takes precedence. A DataView column row falls back
            ' to its DataViewColumnName. With no current row, the result is "".
            Dim r As GridEXRow = Me.GridAvailableColumns.GetRow
            Dim OldcCol As ICCCAvailableColumn = Nothing
            Dim OldObjCol As FENSALIX_DataView_ColumnRow = Nothing
            If r IsNot Nothing Then
                OldcCol = TryCast(r.DataRow, ICCCAvailableColumn)
                OldObjCol = TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(r), FENSALIX_DataView_ColumnRow)
            End If
            If OldcCol Is Nothing Then
                If OldObjCol Is Nothing Then
                    Return ""
                Else
                    Return OldObjCol.DataViewColumnName
                End If
            Else
                Return OldcCol.ColumnName
            End If
        End Get
        Set(value As String)
            ' The suppression keeps this programmatic move from raising SelectedColumnNameChanged.
            ' The search starts from the top, so the first matching ColumnName wins.
            m_blnSuppressColumnChangedEvent = True
            'Find The First Matching Row
            Dim colColumnName As GridEXColumn = Me.GridAvailableColumns.RootTable.Columns("ColumnName")
            If GridAvailableColumns.DataSource IsNot Nothing Then
                GridAvailableColumns.Find(colColumnName, ConditionOperator.Equal, value, -1, 1)
            End If
            m_blnSuppressColumnChangedEvent = False
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Row As Integer
        Get
            Return GridAvailableColumns.Row
        End Get
        Set(ByVal value As Integer)
            ' The suppression keeps programmatic row moves from raising SelectedColumnNameChanged.
            m_blnSuppressColumnChangedEvent = True
            FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.GridAvailableColumns, value)
            m_blnSuppressColumnChangedEvent = False
        End Set
    End Property
    Private Sub GridAvailableColumns_KeyDown(sender As Object, e As KeyEventArgs) Handles GridAvailableColumns.KeyDown
        ' Enter is swallowed on KeyDown. GridAvailableColumns_KeyUp raises ColumnClicked for it
        ' instead.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Return
        End If

        ' Keys.A to Keys.Z share their codes with the upper-case letters, so Chr gives the typed
        ' letter. The search runs on Columns(1), by position in the layout. It looks from the
        ' current row onward and wraps to the top when nothing follows.
        If e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
            Dim strX As String = Chr(e.KeyCode)
            Dim cRow = Me.GridAvailableColumns.Row
            If Me.GridAvailableColumns.Find(Me.GridAvailableColumns.RootTable.Columns(1), ConditionOperator.BeginsWith, strX, cRow, 1) Then
                Return
            Else
                Me.GridAvailableColumns.Find(Me.GridAvailableColumns.RootTable.Columns(1), ConditionOperator.BeginsWith, strX, -1, 1)
                Return
            End If
        ElseIf e.Shift AndAlso (e.KeyCode = Keys.F1) Then
            Dim ListItems = GetSelectedItems()
            If ListItems IsNot Nothing AndAlso ListItems.Count > 0 Then
                Dim objColumn = ListItems(0)
                FENSALIXMessagePresentation.ShowFieldInfo(GridAvailableColumns, "", Nothing, Nothing, objColumn, Nothing, FieldPermissions.FieldEditable, Nothing)
            End If
        End If
    End Sub
    Private Sub GridAvailableColumns_KeyUp(sender As Object, e As KeyEventArgs) Handles GridAvailableColumns.KeyUp
        If e.KeyCode = Keys.Enter Then
            RaiseEvent ColumnClicked(Me, New EventArgs)
        End If
    End Sub

    Private Sub GridAvailableColumns_MouseClick(sender As Object, e As MouseEventArgs) Handles GridAvailableColumns.MouseClick
        ' Clicks on column headers, group rows or empty space do not raise ColumnClicked.
        Select Case GridAvailableColumns.HitTest(e.X, e.Y)
            Case GridArea.Cell, GridArea.RowHeader
                RaiseEvent ColumnClicked(Me, New EventArgs)
        End Select
    End Sub

    Private Sub GridAvailableColumns_SelectionChanged(sender As Object, e As EventArgs) Handles GridAvailableColumns.SelectionChanged
        ' Selection changes while hidden or during internal refreshes never reach subscribers.
        If Me.Visible = False Then Return
        If m_blnSuppressColumnChangedEvent Then Return
        RaiseEvent SelectedColumnNameChanged(Me, New EventArgs)
    End Sub
    Private m_blnSuppressColumnChangedEvent As Boolean = False

    Private Sub GridAvailableColumns_DoubleClick(sender As Object, e As EventArgs) Handles GridAvailableColumns.DoubleClick
        RaiseEvent ColumnDoubleClicked(Me, New EventArgs)
    End Sub
    Private m_AllowShowInvisibleColumns As Boolean = True

    <ComponentModel.DefaultValue(True),
                        ComponentModel.Description("Make the tickbox that lets the user look at Invisible Columns available. NOTE: It stays visible at design time, it will be made visible/invisible at runtime.")>
    Public Property AllowShowInvisibleColumns As Boolean
        Get
            Return m_AllowShowInvisibleColumns
        End Get
        Set(value As Boolean)
            m_AllowShowInvisibleColumns = value
        End Set
    End Property

#Region "Tooltips"
    Private Sub Grid_LoadingRow(sender As Object, e As RowLoadEventArgs) Handles GridAvailableColumns.LoadingRow
        ' The grid layout must contain a DescriptiveText column, or this lookup fails for every
        ' row.
        Dim objCell As GridEXCell = e.Row.Cells("DescriptiveText")
        If Len(objCell.Text) > 0 Then
            objCell.ToolTipText = FENSALIXStringLibrary.WrapLines(objCell.Text)
            ' The image index refers to FENSALIXImageStore.ImageList, which the constructor
            ' assigns to the grid.
            objCell.ImageIndex = 3
        End If
    End Sub
#End Region

    Public Sub EnsureFirstRowSelected()
        ' In category mode, row 0 is the group header, so selection starts at row 1.
        ' EnsureVisible(0) keeps that header scrolled into view.
        If ChooseByCategory Then
            ' Skip Category Header
            FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.GridAvailableColumns, 1)
            GridAvailableColumns.EnsureVisible(0, GridAvailableColumns.RootTable.Columns(0))
        Else
            FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.GridAvailableColumns, 0)
        End If
    End Sub

    '='Column Search 
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If Me.Created Then RefreshList()
    End Sub
    Private Sub txtSearch_ButtonClick(sender As Object, e As EventArgs) Handles txtSearch.ButtonClick
        ' Clearing the text raises TextChanged, which refreshes the list without a search
        ' condition.
        txtSearch.Text = ""
        txtSearch.SelectionStart = 0
    End Sub
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        Dim cRow = Me.GridAvailableColumns.Row
        ' The arrow keys move the grid's current row while focus stays in the search box. This
        ' only happens when the grid has a current row.
        If cRow >= 0 Then
            Select Case e.KeyCode
                Case Keys.Up,
                        Keys.Down
                    If e.KeyCode = Keys.Up Then
                        FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.GridAvailableColumns, cRow - 1)
                        e.Handled = True
                        Return
                    ElseIf (e.KeyCode = Keys.Down) Then
                        FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.GridAvailableColumns, cRow + 1)
                        e.Handled = True
                        Return
                    End If
                ' Enter in the search box raises both ColumnClicked and ColumnDoubleClicked, in
                ' that order.
                Case Keys.Enter
                    RaiseEvent ColumnClicked(Me, New EventArgs)
                    RaiseEvent ColumnDoubleClicked(Me, New EventArgs)
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        End If
    End Sub
End Class
