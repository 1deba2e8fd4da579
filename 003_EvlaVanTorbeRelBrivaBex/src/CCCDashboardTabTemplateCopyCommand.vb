' Adds a Copy command to the dashboard tab template grid that creates a new template pre-filled
' from the selected one. The command enables only when the base command enables and the grid
' reports a single selected record. When the base command builds its grid navigator, this command
' makes it a CCCTabTemplateDataGridNavigator. That navigator's GetNewDataRow loads the selected
' template's data and copies it into the new row's data set, and the CCCDashboardTemplateDetails
' form then edits the new row.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCCopyTabTemplateCommand
  Inherits CCCGridNewRecordCommand

  Public Sub New()
    SetProperties("&Copy...", "Create a new template by copying the selected template",
                  BrivaBexResourcesLibrary.Copy)
  End Sub

  Public Overrides Function GetIsEnabled() As Boolean
    Return MyBase.GetIsEnabled() AndAlso Grid.IsSingleRecordSelected
  End Function

  Public Overrides Function CreateGridNavigator(ByVal Grid As ICCCDataGrid) As ICCCDataGridNavigator
    ' The override is set before the base call so the navigator the base creates is the
    ' template-copying type rather than its default.
    DataGridNavigatorTypeOverride = GetType(CCCTabTemplateDataGridNavigator)
    Return MyBase.CreateGridNavigator(Grid)
  End Function

  Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
    Return New CCCDashboardTemplateDetails
  End Function
End Class

Public Class CCCTabTemplateDataGridNavigator
  Inherits FENSALIXAutoDataGridNavigator(Of CCC_Dashboard_TabTemplateRow, CCC_Dashboard_TabTemplateDataTable)

  Public Overrides Function GetNewDataRow(ByVal DataEntryForm As ICCCDataEntryForm, ByVal DataTable As CCCDataTable) As CCCDataRow
    Dim newTab As CCC_Dashboard_TabRow = CType(MyBase.GetNewDataRow(DataEntryForm, DataTable), CCC_Dashboard_TabRow)
    Dim oldTab As CCC_Dashboard_TabRow = CType(GetCurrentDataRowForEditing(DataEntryForm, DataGrid.SelectedRow), CCC_Dashboard_TabRow)
    Dim ds As CCCDashboardTabTemplateDataSet = CType(oldTab.Table.DataSet, CCCDashboardTabTemplateDataSet)
    ' The source data set must be filled for the selected TabID before CopyTemplate reads from it;
    ' otherwise the new template would be copied from whatever that data set happened to hold.
    ds.LoadTemplateData(oldTab.TabID.Value)
    CType(newTab.Table.DataSet, CCCDashboardTabTemplateDataSet).CopyTemplate(ds)
    Return newTab
  End Function

End Class
