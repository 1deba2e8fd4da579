' Shows the audit trail in a grid, filtered to a range of modification dates and an optional data
' source. OnLoad sets the range to the last seven days, fills the data source combo and then loads
' the grid. After that, a change to either date picker or to the combo reloads the grid. LoadGrid
' sets up columns, sort and formatting only the first time the grid is used, but it rebuilds the
' filter on every call.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAuditListOld

#Region " Public Field "

    ''' <summary>
    ''' Stays False until OnLoad has finished. Value changes raised while the form is still being
    ''' set up therefore do not trigger extra grid loads.
    ''' </summary>
    Private m_HasBeenSetup As Boolean

#End Region '==================================================================================================

#Region " Public Procedures "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.InfoSmall)

        Me.datFrom.Value = FENSALIXDateTimeLibrary.Today.AddDays(-7)
        Me.datTo.Value = FENSALIXDateTimeLibrary.Today

        LoadDropDown()
        LoadGrid()

        m_HasBeenSetup = True
    End Sub

#End Region '==================================================================================================

#Region " Private Procedures "

    Private Sub LoadDropDown()
        Dim Table As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
        Dim DataViewDefault As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table, True)

        ' Only data sources flagged as fixed are offered. The lookup is keyed by DataSourceID, the
        ' same column that LoadGrid filters on.
        DataViewDefault.Filters.SetColumnFilter(Table.IsFixedColumn, True)

        Dim Lookup As New FENSALIXLookup(Table, DataViewDefault, Table.DataSourceIDColumn)

        Me.cboDataSource.Lookup = Lookup
    End Sub

    Private Sub LoadGrid()
        Dim Table As FENSALIX_AuditTrailDataTable = grdAuditList.GetTable(Of FENSALIX_AuditTrailDataTable)()

        Dim View As FENSALIXDataViewDataSet = grdAuditList.GetView(Table)

        ' Column selection, the ascending ModifiedOn sort and conditional formatting are applied
        ' here and then committed with AcceptChanges. Later calls skip this block once the grid
        ' reports it has been initialised.
        If grdAuditList.GetHasBeenInitialised = False Then
            View.Columns.EnsureColumnsAreSelected(True, False, _
            Table.TableNameColumn, _
            Table.ModifiedByColumn, _
            Table.ModifiedOnColumn, _
            Table.ChangeInfoColumn)

            View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Table.ModifiedOnColumn)

            FENSALIX_AuditTrailDataTable.AddConditionalFormatting(Table, View)

            View.AcceptChanges()
        End If

        Dim DataViewFilter As FENSALIX_DataView_FilterExpressionDataTable = View.Filters

        ' Clearing the code-added expressions first stops repeated calls from stacking new date
        ' and data source conditions on top of the previous ones.
        DataViewFilter.RemoveAllNonUserExpressions()
        DataViewFilter.AddRow( _
            LogicAndOr.[And], _
            Table.ModifiedOnColumn, _
            FilterOperator.OperatorGreaterThanOrEquals, _
            Me.datFrom.Value, _
            False)
        ' The upper bound is the day after datTo and is exclusive. With datTo on the 10th at
        ' midnight, the limit is the 11th at midnight, so entries made any time on the 10th still
        ' pass.
        DataViewFilter.AddRow( _
            LogicAndOr.[And], _
            Table.ModifiedOnColumn, _
            FilterOperator.OperatorLessThan, _
            Me.datTo.Value.AddDays(1), _
            False)
        ' The data source condition follows the combo's current SelectedValue, and this call
        ' either sets it or removes it.
        DataViewFilter.SetOrRemoveColumnFilter(Table.DataSourceIDColumn, cboDataSource.SelectedValue)

        grdAuditList.SetDataSource(Table, View)
    End Sub

    Private Sub SetFilterValues(ByVal Table As FENSALIX_AuditTrailDataTable, ByVal DataViewDataSet As FENSALIXDataViewDataSet)
        Dim DataViewFilter As FENSALIX_DataView_FilterExpressionDataTable = DataViewDataSet.Filters

        DataViewFilter.RemoveAllNonUserExpressions()
        DataViewFilter.AddRow( _
            LogicAndOr.[And], _
            Table.ModifiedOnColumn, _
            FilterOperator.OperatorGreaterThanOrEquals, _
            Me.datFrom.Value, _
            False)
        DataViewFilter.AddRow( _
            LogicAndOr.[And], _
            Table.ModifiedOnColumn, _
            FilterOperator.OperatorLessThan, _
            Me.datTo.Value.AddDays(1), _
            False)
        DataViewFilter.SetOrRemoveColumnFilter(Table.DataSourceIDColumn, cboDataSource.SelectedValue)
    End Sub

    Private Sub datX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles datFrom.ValueChanged, datTo.ValueChanged
        If m_HasBeenSetup Then
            LoadGrid()
        End If
    End Sub

    Private Sub cboDataSource_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataSource.SelectedValueChanged
        If m_HasBeenSetup Then
            LoadGrid()
        End If
    End Sub

#End Region '==================================================================================================

End Class
