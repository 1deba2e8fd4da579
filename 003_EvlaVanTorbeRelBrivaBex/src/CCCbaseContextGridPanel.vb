' Base for context panels that show their items in a grid. Data is loaded only when the context's
' data source id changes, through overridable hooks called in order: table, view, view
' customisation, then table data. The grid is then bound and, when sort commands are shown,
' grouped. The sort buttons re-apply grouping after their commands run. Grid commands are disabled
' while the panel is not selected, and ContextGridLoaded is raised whenever the grid reports it
' has loaded.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class CCCbaseContextGridPanel
    Inherits CCCbaseContextPanel

    ''' <summary>
    ''' Id of the data source last loaded into the grid, compared with the context's id to skip
    ''' reloading unchanged data.
    ''' </summary>
    Private m_uidCurrentDatasource As Guid
    Private m_blnShowSortCommands As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowSortCommands As Boolean
        Get
            Return m_blnShowSortCommands
        End Get
        Set(value As Boolean)
            m_blnShowSortCommands = value
            ' Changing the flag re-lays out the panel immediately, as well as changing whether
            ' loads apply grouping.
            ConfigurePanel()
        End Set
    End Property

    Private Sub ConfigurePanel()
        btnAZCmd.Visible = m_blnShowSortCommands
        btnCategoryCmd.Visible = m_blnShowSortCommands

        ' Row 0 holds the sort buttons and row 1 the grid. Hiding the buttons collapses row 0 to a
        ' fixed zero height so the grid takes the whole panel.
        If m_blnShowSortCommands = False Then
            ' Make the panel 0 Height
            tblPanel.RowStyles(0).SizeType = SizeType.Absolute
            tblPanel.RowStyles(0).Height = 0

            ' Make retain all the space for the Grid
            tblPanel.RowStyles(1).SizeType = SizeType.Percent
            tblPanel.RowStyles(1).Height = 100
        Else
            tblPanel.RowStyles(0).SizeType = SizeType.AutoSize
            tblPanel.RowStyles(1).SizeType = SizeType.Percent

            tblPanel.RowStyles(1).Height = 100
        End If
    End Sub

#Region " Grid Property "
    ' This property is required so that this Usercontrol can be used as an initial
    ' Selector of data.
    ' We will not access the DataTable Property, directly thus reducing accessibility
    Public ReadOnly Property DataGrid As CCCWinDataGrid
        Get
            Return grdContextItem
        End Get
    End Property

#End Region

    Protected Overrides Sub ClearContextItems()
        grdContextItem.ClearGrid()
        ' Forgets the remembered id, so the next load compares the context's id against the reset
        ' value rather than against the cleared data.
        m_uidCurrentDatasource = Nothing
    End Sub

    Protected Overridable Sub LoadTableData(Data As CCCDataTable, dtv As CCCDataViewDataSet)

    End Sub

    Protected Overrides Sub LoadContextItemsIfRequired()
        ' Example: if the context still reports the same id as the last load, nothing is rebuilt.
        ' A new id is stored first and then the full load runs.
        If MyContext.DataSourceID <> m_uidCurrentDatasource Then
            m_uidCurrentDatasource = MyContext.DataSourceID
            Dim dta As CCCDataTable
            dta = GetContextDataTable()
            Dim dtv As CCCDataViewDataSet
            dtv = GetContextDataView(dta)

            DataViewCustomValues(dtv)

            LoadTableData(dta, dtv)

            ' The hooks run before binding, so the table and view are fully prepared when the grid
            ' receives them.
            grdContextItem.SetDataSource(dta, dtv)

            If ShowSortCommands Then
                SetupGridExGroup()
            End If
        End If
    End Sub

    Protected Overridable Function GetContextDataView(Table As CCCDataTable) As CCCDataViewDataSet
        Return Nothing
    End Function

    Protected Overridable Function GetContextDataTable() As CCCDataTable
        Return Nothing
    End Function

    Protected Overridable Sub DataViewCustomValues(DataView As CCCDataViewDataSet)

    End Sub

#Region " Grid Grouping "

    Private Sub SetupGridExGroup()
        Dim strGroupColumnName As String = GetGridExGroupColumnName()
        ' A subclass that leaves sort commands shown must return a column name, or this check is
        ' reached with Nothing on every load.
        CCCCheck.CheckNotNothing(strGroupColumnName, "GetGridExGroupColumnName")
        SetupGridExGroup(strGroupColumnName)
    End Sub

    Protected Overridable Function GetGridExGroupColumnName() As String
        Return Nothing
    End Function

    Protected Overridable Sub SetupGridExGroup(ByVal GroupColumnName As String)
        ' While the A-Z button's command is enabled, rows are grouped ascending on the given
        ' column. Otherwise any existing groups are removed.
        If btnAZCmd.Command.GetIsEnabled Then
            CCCJanusGridExLibrary.AddGridExGroup(grdContextItem.DataGrid, False, True, GroupColumnName, Janus.Windows.GridEX.SortOrder.Ascending)
        Else
            CCCJanusGridExLibrary.ClearGridExGroups(grdContextItem.DataGrid)
        End If
    End Sub

    Protected Overridable Sub GridExGroupCustomValues(Group As Janus.Windows.GridEX.GridEXGroup)

    End Sub

#End Region

    Private Sub grdContextItem_CommandExecuted(sender As Object, e As CCCCommandEventArgs) Handles grdContextItem.CommandExecuted
        If ShowSortCommands Then
            ' Only the two sort buttons' commands trigger regrouping, so grouping follows the A-Z
            ' command's state after either one runs.
            If (e.Command Is btnAZCmd.Command) OrElse (e.Command Is btnCategoryCmd.Command) Then
                SetupGridExGroup()
            End If
        End If
    End Sub

    Private Sub grdContextItem_GridRefreshed(sender As Object, e As EventArgs) Handles grdContextItem.GridLoaded
        OnContextGridLoaded(grdContextItem.DataTable)
    End Sub

    Private Sub CCCbaseContextGridPanel_IsSelectedChanged(sender As Object, e As EventArgs) Handles Me.IsSelectedChanged

        Dim cmdcolr As CCCCommandList = grdContextItem.GetCommands(False)
        Dim blnIsDisabled As Boolean = cmdcolr.TemporarilyDisableAllCommands
        ' Being disabled is wrong exactly when it equals IsSelected. For example, a selected panel
        ' with disabled commands is re-enabled, and an unselected panel with enabled commands is
        ' disabled. Otherwise nothing changes and nothing is traced.
        If blnIsDisabled = IsSelected Then
            CCCTrace.TraceMessage("{0} grid commands on Context Panel: {1}", IIf(IsSelected, "Enabling", "Disabling"), Name)
            cmdcolr.TemporarilyDisableAllCommands = Not IsSelected
        End If
        cmdcolr = Nothing
    End Sub

    Public Overridable Sub OnContextGridLoaded(ByVal Table As CCCDataTable)
        RaiseEvent ContextGridLoaded(Me, New CCCContextGridPanelEventArgs(Table))
    End Sub

    Public Event ContextGridLoaded As CCCContextGridPanelEventArgs.CCCContextGridPanelEventHandler

End Class

''' <summary>
''' Carries the table the context grid held when it finished loading, passed to ContextGridLoaded
''' handlers.
''' </summary>
Public Class CCCContextGridPanelEventArgs
    Inherits EventArgs
    Public DataTable As CCCDataTable
    Public Sub New(ByVal DataTable As CCCDataTable)
        Me.DataTable = DataTable
    End Sub

    Public Delegate Sub CCCContextGridPanelEventHandler(ByVal sender As Object, ByVal e As CCCContextGridPanelEventArgs)

End Class
 
