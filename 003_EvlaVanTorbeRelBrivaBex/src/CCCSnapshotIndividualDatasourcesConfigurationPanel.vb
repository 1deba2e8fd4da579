' Lets the user pick one data source for an individual snapshot action. Initialise builds the
' combo box lookup from CCCMetaData's data source list. Loading sets the combo's SelectedValue
' from the stored id, so the id can only match an item once the lookup is in place. Saving
' converts the selection back to a string id. Changing the selection raises OnActionDataChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCSnapshotIndividualDatasourcesConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of CCCSnapshotIndividualDatasourcesActionData)


    Dim m_DataSourceList As CCC_DataSourceDataTable


    Public Overrides Sub Initialise(ByVal TaskStepRow As CCC_Task_ConfiguredTask_StepRow)
        SetupDropDownLists()
    End Sub




    Protected Overrides Sub CopyValuesFromActionDataIntoControls()

        MyBase.CopyValuesFromActionDataIntoControls()

        Me.cboDataSourceID.SelectedValue = Me.ActionData.SelectedDataSourceId
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()

        ' CStr turns the combo's object value into the string id that ActionData stores.
        Me.ActionData.SelectedDataSourceId = CStr(Me.cboDataSourceID.SelectedValue)
    End Sub

    Private Sub cboDataSourceID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataSourceID.SelectedValueChanged
        OnActionDataChanged()
    End Sub


    Private Sub SetupDropDownLists()
        'Setup the data sources combobox
        Dim dataSourceList As CCC_DataSourceDataTable = CCCMetaData.GetDataSourceList

        Dim dv As CCCDataViewDataSet
        dv = CCCDataViewDataSet.CreateDataView(dataSourceList)
        ' The caption column is selected, sorted ascending, and used to filter sources whose
        ' availability is offline or online.
        dv.Columns.EnsureColumnIsSelected(True, False, dataSourceList.OverriddenCaptionColumn)
        dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dataSourceList.OverriddenCaptionColumn)
        dv.Filters.SetColumnFilter(dataSourceList.OverriddenDataSourceAvailabilityColumn, DataToUse.OfflineOrOnline)

        ' The lookup pairs the full table with the shaped view before the combo is given it.
        Dim lookup As New CCCLookup(dataSourceList, dv)

        Me.cboDataSourceID.Lookup = lookup

    End Sub

End Class
