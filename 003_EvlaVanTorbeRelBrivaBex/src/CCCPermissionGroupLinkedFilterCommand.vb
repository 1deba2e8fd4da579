' Defines a linked filter that narrows a user list to the users allocated to the permission groups
' picked on a filter form. The pick form's table loads only the group key columns and GroupName,
' sorted by name. The child table holds group-to-user links, loaded with all columns. The base
' class matches the two through the PermissionGroupID column name. All secondary filter members
' return Nothing, so this filter sets only a primary level and no additional description.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPermissionGroupLinkedFilterCommand
  Inherits CCCbaseLinkedFilterCommand

  Public Overrides ReadOnly Property Icon() As System.Drawing.Image
    Get
      Return BrivaBexResourcesLibrary.PermissionsLinkedFilter
    End Get
  End Property

  Protected Overrides Function GetLinkedFilterNiceName() As String
    Return "Permission Group"
  End Function

  Protected Overrides Function GetLinkedFilterPKColumnName() As String
    ' A table instance is created only to read the key column's name, so the name stays tied to
    ' the typed schema instead of being written out as a literal.
    Return CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable).PermissionGroupIDColumn.ColumnName
  End Function

  Protected Overrides Function GetLoadedLinkedFilterFormDataTable() As CCCDataTable
    Dim data As CCC_Permission_GroupDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)
    ' This goes through the overridable data view builder, so the pick form loads only the key and
    ' name columns in name order.
    Dim ds As CCCDataViewDataSet = GetLinkedFilterFormDataViewDataSet(data)
    data.TableAdapter.Load(data, ds)
    Return data
  End Function

  Protected Overrides Function GetLoadedChildDataTable() As CCCDataTable
    Dim data As CCC_Permission_GroupUserDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupUserDataTable)
    Dim ds As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(data)
    ' Unlike the pick form table, the link table loads every column.
    ds.Columns.AddAllColumns()
    data.TableAdapter.Load(data, ds)
    Return data
  End Function

  Protected Overrides Function GetLinkedFilterDescription() As String
    Return "Filter to only show users that are allocated to the selected permission groups."
  End Function

  Protected Overrides Function GetLinkedFilterFormDataViewDataSet(ByVal Table As EvlaVan.TorbeRel.VallaDor.CCCDataTable) As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet
    Dim ds As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Table)
    ds.Columns.AddPKColumns()
    ' DirectCast throws if the table is not a permission group table; this class only passes
    ' tables created as that type.
    Dim data As CCC_Permission_GroupDataTable = DirectCast(Table, CCC_Permission_GroupDataTable)
    ds.Columns.EnsureColumnsAreSelected(True, False, data.GroupNameColumn)

    'Lets set up a defualt sort order
    ds.SortOrders.Clear()
    ' Because any earlier orders were cleared just above, group name becomes the only sort key and
    ' groups list alphabetically.
    ds.SortOrders.SetColumnSortOrder(SortDirection.Ascending, data.GroupNameColumn)


    Return ds
  End Function

  Protected Overrides Function GetLoadedSecondaryLinkedFilterFormDataTable() As EvlaVan.TorbeRel.VallaDor.CCCDataTable
    ' Returning Nothing here and in the members below leaves the secondary filter unset.
    Return Nothing
  End Function

  Protected Overrides Function GetSecondaryLinkedFilterDescriptionColumnName() As String
    Return Nothing
  End Function

  Protected Overrides Function GetSecondaryLinkedFilterPKColumnName() As String
    Return Nothing
  End Function

  Protected Overrides Function GetSecondaryLinkedFilterNiceName() As String
    Return Nothing
  End Function

  Protected Overrides Function GetAdditionalLinkedFilterDescription() As String
    Return Nothing
  End Function


End Class
