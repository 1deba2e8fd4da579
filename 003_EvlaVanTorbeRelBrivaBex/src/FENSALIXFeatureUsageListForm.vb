' Lists feature-usage records in a grid, filtered by a date range and an optional user. The
' two-argument constructor also pins one feature type and name and adds the name to the title.
' OnLoad sets the start date to a week before today, builds the grid and loads the user lookup.
' Only then does it attach the date handlers and set m_HasBeenSetup. LoadGridDataSource sets the
' layout, fixed filters and sorting only on the grid's first load, but reapplies the date and user
' filters on every reload.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXFeatureUsageListForm

    Private m_FeatureName As String
    Private m_FeatureType As FeatureUsageType

    Private m_IsFilterUsed As Boolean
    ''' <summary>
    ''' Set True at the end of OnLoad; the date handlers check it so value changes made during setup
    ''' do not reload the grid.
    ''' </summary>
    Private m_HasBeenSetup As Boolean

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_IsFilterUsed = False
    End Sub

    ''' <summary>
    ''' Turns on filter mode; the feature name is appended to the title and filtered on exactly in
    ''' LoadGridDataSource.
    ''' </summary>
    Public Sub New(ByVal strReportName As String, ByVal enum_FeatureType As FeatureUsageType)
        InitializeComponent()
        m_FeatureName = strReportName
        m_FeatureType = enum_FeatureType
        m_IsFilterUsed = True
    End Sub

#End Region

    Private ReadOnly Property IsFilterUsed As Boolean
        Get
            Return m_IsFilterUsed
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)

        If IsFilterUsed = True Then
            Me.Text = Me.Text & " (" & m_FeatureName & ")"
        End If
        ' Assigned before the ValueChanged handlers are attached, so it does not trigger an extra
        ' load.
        Me.datFrom.Value = FENSALIXDateTimeLibrary.Today.AddDays(-7)

        LoadGridDataSource()

        LoadUserName()
        AddHandler Me.datFrom.ValueChanged, AddressOf datX_ValueChanged
        AddHandler Me.datTo.ValueChanged, AddressOf datX_ValueChanged

        m_HasBeenSetup = True
    End Sub

    Private Sub LoadGridDataSource()

        Dim grid_Table As FENSALIX_FeatureUsageDataTable = Me.grdFeatureUsage.GetTable(Of FENSALIX_FeatureUsageDataTable)()
        Dim grid_DataViewDataSet As FENSALIXDataViewDataSet = Me.grdFeatureUsage.GetView(grid_Table)

        ' Column choice, fixed filters and sort orders are set up once per grid; later reloads
        ' only refresh the filter values.
        If (Me.grdFeatureUsage.GetHasBeenInitialised() = False) Then

            With grid_DataViewDataSet

                .Columns.EnsureColumnsAreSelected(False, False, grid_Table.FeatureUsageIDColumn)

                .Columns.EnsureColumnsAreSelected(True, False, _
                grid_Table.FeatureCaptionColumn, _
                grid_Table.FeatureTypeColumn, _
                grid_Table.FeatureSourceColumn, _
                grid_Table._DateColumn, _
                grid_Table.UserNameColumn, _
                grid_Table.DurationColumn, _
                grid_Table.TimesAccessedColumn)

                ' In filter mode, the type filter is combined with a bracketed FeatureName-equals
                ' clause joined by And, and rows are sorted newest first. Otherwise, rows are
                ' sorted by date descending, then by type, name and user ascending.
                If Me.IsFilterUsed = True Then
                    'apply feature usage type filter and the specified feature name filter.
                    .Filters.SetColumnFilter(grid_Table.FeatureTypeColumn, m_FeatureType)

                    .Filters.StartBracketBlock()
                    .Filters.AddRow(LogicAndOr.And, grid_Table.FeatureNameColumn, FilterOperator.OperatorEquals, m_FeatureName, False)
                    .Filters.EndBracketBlock()

                    .SortOrders.SetColumnsSortOrder(SortDirection.Descending, grid_Table._DateColumn)

                ElseIf IsFilterUsed = False Then

                    .SortOrders.SetColumnSortOrder(SortDirection.Descending, grid_Table._DateColumn)

                    .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, _
                    grid_Table.FeatureTypeColumn, _
                    grid_Table.FeatureNameColumn, _
                    grid_Table.UserNameColumn)

                End If

            End With

        End If

        ' Read from the controls on every load, so each reload reflects the current dates and
        ' user.
        Me.SetFilterValues(grid_Table, grid_DataViewDataSet)

        grid_DataViewDataSet.AcceptChanges()
        Me.grdFeatureUsage.SetDataSource(grid_Table, grid_DataViewDataSet)

    End Sub

    Private Sub grdFeatureUsage_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdFeatureUsage.FormattingRow
        Me.OnGridFormattingRow(e)
    End Sub

    Protected Overridable Sub OnGridFormattingRow(ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Dim strDurationColumn As String = "Duration"

        ' Treats the value as seconds. 5430 is above 3600 and becomes "1 hr(s) 30 min(s)"
        ' (5430\3600 = 1, 1830\60 = 30). 90 becomes CInt(1.5) = 2, shown as "2 min(s)". A value
        ' that fails to convert leaves the cell text unchanged.
        If e.Row.Table.Columns.Contains(strDurationColumn) = True Then
            Try
                If FENSALIXBlankLibrary.IsBlank(e.Row.Cells(strDurationColumn).Value) = False Then
                    If CDec(e.Row.Cells(strDurationColumn).Value) > 3600 Then
                        e.Row.Cells(strDurationColumn).Text = (CInt(e.Row.Cells(strDurationColumn).Value) \ 3600) & " hr(s) " & ((CInt(e.Row.Cells(strDurationColumn).Value) Mod 3600) \ 60) & " min(s)"
                    Else
                        e.Row.Cells(strDurationColumn).Text = CInt(CInt(e.Row.Cells(strDurationColumn).Value) / 60) & " min(s)"
                    End If
                End If
            Catch ex As Exception
                'Do nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Loads all system users into the lookup that backs cboUserName.
    ''' </summary>
    Private Sub LoadUserName()
        Dim Table As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)
        Table.TableAdapter.Load(Table, View)
        Me.cboUserName.Lookup = New FENSALIXLookup(Table, View, Table.UserNameColumn)
    End Sub


    Private Sub SetFilterValues(ByVal Table As FENSALIX_FeatureUsageDataTable, ByVal DataViewDataSet As FENSALIXDataViewDataSet)
        With DataViewDataSet.Filters
            ' The range is passed as one "from,to" string with the Between operator; CStr formats
            ' both dates in the current culture.
            .SetColumnFilter(Table._DateColumn, CStr(Me.datFrom.Value) & "," & CStr(Me.datTo.Value), FilterOperator.OperatorBetween)
            .SetOrRemoveColumnFilter(Table.UserNameColumn, Me.cboUserName.SelectedValue)
        End With
    End Sub

    Private Sub datX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_HasBeenSetup = True Then
            Me.LoadGridDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the date handlers, this one ignores m_HasBeenSetup, so any selection change reloads
    ''' the grid, including one raised while OnLoad assigns the lookup.
    ''' </summary>
    Private Sub cboUserName_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUserName.SelectedValueChanged
        Me.LoadGridDataSource()
    End Sub

End Class
