Imports EvlaVan.TorbeRel.VallaDor

Public Class TorbeRelSettingsListForm
    Inherits CCCbaseForm
    ''' <summary>
    ''' ID given to the "[All]" row. LoadGrid compares against it to drop the area filter, so it
    ''' must be set before the combo can raise ValueChanged.
    ''' </summary>
    Private ALLGUID As Guid

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        LoadSystemAreas()
    End Sub
    Protected Overridable Sub LoadGrid(ByVal SystemSettingArea As Guid)
        Dim table As FENSALIX_SystemSettingsDataTable = Me.grdSystemSettings.GetTable(Of FENSALIX_SystemSettingsDataTable)()
        Dim dataView As FENSALIXDataViewDataSet = Me.grdSystemSettings.GetView(table)

        ' Sorting, columns and the in-use filter are set up only on first layout so a saved layout
        ' is kept. The area filter below runs on every call.
        If Not Me.grdSystemSettings.GetHasBeenInitialised() Then
            'Set the Default Sorting
            dataView.SortOrders.SetColumnsSortOrder(TorbeRel.VallaDor.SortDirection.Ascending, New DataColumn() {table.DescriptionColumn})

            'Set the default columns (only if the grid has not been laid out yet)
            dataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {table.DescriptionColumn, table.SettingToDisplayColumn})
            ' Narrow info column that shows only an indicator icon.
            Dim InfoColumnRow As FENSALIX_DataView_ColumnRow = dataView.Columns.EnsureColumnIsSelected(True, False, table.InfoColumn)
            InfoColumnRow.UseIndicatorIcon = True
            InfoColumnRow.ColumnWidth = 30
            InfoColumnRow.AutoAdjustFieldWidth = False

            'Apply filters
            dataView.Filters.AddRow(LogicAndOr.[And], table.IsInUseColumn, FilterOperator.OperatorEquals, 1, False)
        Else
            'System Settings dataview has been laid out
        End If

        'Apply the filters
        If SystemSettingArea <> ALLGUID Then
            ' Replaces any earlier area filter. The in-use filter stays.
            dataView.Filters.SetColumnFilter(table.SystemSettingAreaIDColumn, SystemSettingArea, FilterOperator.OperatorEquals)
        Else
            ' For "[All]", only the in-use filter limits the rows.
            dataView.Filters.RemoveColumnFilter(table.SystemSettingAreaIDColumn)
        End If

        ' Rebinding is needed for the changed filter to take effect.
        Me.grdSystemSettings.SetDataSource(table, dataView)
    End Sub
    Protected Overridable Sub LoadSystemAreas()
        'Load the combo
        Dim table As FENSALIX_SystemSettingAreaDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingAreaDataTable)()
        Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)

        ' Includes the ID column so the combo can carry the area ID that LoadGrid receives. Only
        ' Description is shown.
        dataView.Columns.EnsureColumnsAreSelected(False, False, New DataColumn() {table.SystemSettingAreaIDColumn, table.DescriptionColumn})
        dataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {table.DescriptionColumn})

        'Set the sort order
        dataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, table.DescriptionColumn)

        'Add the item
        Dim InitialRow As FENSALIX_SystemSettingAreaRow = CType(table.NewRowWithDefaults(), FENSALIX_SystemSettingAreaRow)
        ' Set before the combo is loaded and [All] picked in it, which raises ValueChanged and calls LoadGrid.
        ALLGUID = New Guid()
        InitialRow.SystemSettingAreaID = ALLGUID
        InitialRow.Description = "[All]"
        ' Added before the load so "[All]" appears in the combo with the loaded areas.
        table.AddRow(InitialRow)


        table.TableAdapter.Load(table, dataView)

        'Load the combo
        Dim lookups As FENSALIXLookup = New FENSALIXLookup(table, dataView)
        FENSALIXLookupFieldLibrary.LoadComboBox(Me.cmbSystemArea, lookups)
        FENSALIXJanusGridExLibrary.ExpandDropDownColumnsToFit(Me.cmbSystemArea)
        ' [All] is picked, so the screen opens on every setting (ValueChanged calls LoadGrid).
        Me.cmbSystemArea.Value = ALLGUID

        'Invalidate the cache for the data source
        FENSALIXDataCache.InvalidateCacheForDataSource(table, True)
    End Sub

    Protected Overridable Sub grdSystemSettings_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBex.BrivaBexDetailsFormEventArgs) Handles grdSystemSettings.CreateDetailsForm
        e.DetailsForm = FENSALIXObjectFactory.CreateObject(Of TorbeRelSettingsDetailsForm)()
    End Sub

    Protected Overridable Sub cmbSystemArea_ValueChanged(sender As Object, e As EventArgs) Handles cmbSystemArea.ValueChanged
        Me.LoadGrid(CType(cmbSystemArea.Value, Guid))
    End Sub
End Class
