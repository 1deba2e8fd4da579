''' <summary>
''' Manages saved lists of records, where each list item row holds a list ID, a description and up
''' to ten key column values stored as trimmed strings. Lists are found by data source and by
''' sharing or ownership, items are added one at a time or in batches, removed by matching their key
''' values, or purged from every list of a data source. Each method builds a new table through the
''' object factory, describes the rows it wants with a data view's column selections and filters,
''' then loads, saves or deletes through that table's adapter.
''' </summary>
Public Class FENSALIXListLibrary


  ''' <summary>
  ''' Returns the first KeyCount key values in column order, so KeyCount 3 gives KeyColumn1Value to
  ''' KeyColumn3Value; KeyCount must be 1 to 10, matching the ten key columns.
  ''' </summary>
  Private Shared Function GetPrimaryKeyValuesFromRow(r As FENSALIX_ListItemRow, KeyCount As Integer) As List(Of String)

    FENSALIXCheck.CheckNotNothing(r, "r")
    FENSALIXCheck.CheckWithinRange(1, 10, KeyCount, "KeyCount")

    Dim Values As New List(Of String)
    Values.Clear()
    If KeyCount >= 1 Then Values.Add(r.KeyColumn1Value)
    If KeyCount >= 2 Then Values.Add(r.KeyColumn2Value)
    If KeyCount >= 3 Then Values.Add(r.KeyColumn3Value)
    If KeyCount >= 4 Then Values.Add(r.KeyColumn4Value)
    If KeyCount >= 5 Then Values.Add(r.KeyColumn5Value)
    If KeyCount >= 6 Then Values.Add(r.KeyColumn6Value)
    If KeyCount >= 7 Then Values.Add(r.KeyColumn7Value)
    If KeyCount >= 8 Then Values.Add(r.KeyColumn8Value)
    If KeyCount >= 9 Then Values.Add(r.KeyColumn9Value)
    If KeyCount >= 10 Then Values.Add(r.KeyColumn10Value)
    Return Values
  End Function

  ''' <summary>
  ''' Builds a new view over Table that takes its settings from view, drops user filter expressions
  ''' and adds one user-editable "in list" filter for ListID, so only that list's rows show.
  ''' </summary>
  Public Shared Function CreateViewToShowListItems(view As FENSALIXDataViewDataSet, Table As FENSALIXDataTable, ListID As Guid) As FENSALIXDataViewDataSet

    FENSALIXCheck.CheckNotNothing(view, "view")
    view.RunChecks()
    FENSALIXCheck.CheckNotNothing(Table, "Table")
    FENSALIXCheck.CheckGuidNotEmpty(ListID, "ListID")

    Dim df = FENSALIXDataViewDataSet.CreateDataView(Table)
    ' Empties the new view first so the merged settings come from view alone.
    df.Clear()
    df.Merge(view)
    df.Filters.RemoveAllUserExpressions(False)
    df.Filters.AddRow(ListID, FilterOperator.OperatorInList).IsUserEditable = True
    Return df
  End Function

  Public Shared Function GetListName(ListID As Guid) As String

    FENSALIXCheck.CheckGuidNotEmpty(ListID, "ListID")
    Dim tblLists = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListDataTable)(Nothing)
    Dim ds = FENSALIXDataViewDataSet.CreateDataView(tblLists)
    ' Only the ID and name columns are selected, which limits what the load fetches.
    ds.Columns.EnsureColumnsAreSelected(True, False, tblLists.ListIDColumn, tblLists.ListNameColumn)
    ds.Filters.AddRow(LogicAndOr.And, tblLists.ListIDColumn, FilterOperator.OperatorEquals, ListID, False)
    tblLists.TableAdapter.Load(tblLists, ds)
    ' An unknown ID, or more than one match, yields an empty string rather than an error.
    If tblLists.Rows.Count <> 1 Then Return ""
    Return tblLists(0).ListName
  End Function

  ''' <summary>
  ''' Values fill the key columns in list order, so three values go to KeyColumn1Value through
  ''' KeyColumn3Value. The count is limited to 1 to 10 because there are ten key columns.
  ''' </summary>
  Public Shared Sub AddListItem(ListID As Guid, RowDescription As String, ListOfPrimaryKeyValues As List(Of Object))

    FENSALIXCheck.CheckNotNothing(ListOfPrimaryKeyValues, "ListOfPrimaryKeyValues")
    FENSALIXCheck.CheckGuidNotEmpty(ListID, "ListID")
    FENSALIXCheck.CheckNotNothing(ListOfPrimaryKeyValues, "ListOfPrimaryKeyValues")
    FENSALIXCheck.CheckWithinRange(1, 10, ListOfPrimaryKeyValues.Count, "ListOfPrimaryKeyValues")

    Dim tblListItems = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Nothing)
    Dim r = tblListItems.NewRow()
    r.ListID = ListID
    r.RowDescription = RowDescription
    Dim i As Integer = 1
    For Each v In ListOfPrimaryKeyValues
      ' The column name comes from the counter, so i = 4 gives "KeyColumn4Value".
      Dim ColumnName = "KeyColumn" & i.ToString & "Value"
      r(ColumnName) = Trim(v.ToString)
      i += 1
    Next
    tblListItems.AddRow(r)
    tblListItems.TableAdapter.Save(tblListItems)
  End Sub

  ''' <summary>
  ''' Every item goes into one table that is saved once at the end. Each row's ten key columns are
  ''' set to Nothing first, so columns beyond an item's value count stay empty.
  ''' </summary>
  Public Shared Sub AddListItems(Values As List(Of FENSALIXListItem))
    FENSALIXCheck.CheckNotNothing(Values, "Values")
    Dim tblListItems = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Nothing)

    For Each lp In Values
      Dim r = tblListItems.NewRow()
      r.ListID = lp.ListID
      r.RowDescription = lp.RowDescription
      r.KeyColumn1Value = Nothing
      r.KeyColumn2Value = Nothing
      r.KeyColumn3Value = Nothing
      r.KeyColumn4Value = Nothing
      r.KeyColumn5Value = Nothing
      r.KeyColumn6Value = Nothing
      r.KeyColumn7Value = Nothing
      r.KeyColumn8Value = Nothing
      r.KeyColumn9Value = Nothing
      r.KeyColumn10Value = Nothing

      Dim i As Integer = 1
      ' Checked per item before its columns are written. A failing item throws before the save
      ' below, so none of the batch is saved.
      FENSALIXCheck.CheckWithinRange(1, 10, lp.PrimaryKeyValues.Count, "ListOfPrimaryKeyValues")
      For Each v In lp.PrimaryKeyValues
        Dim ColumnName = "KeyColumn" & i.ToString & "Value"
        Dim c = tblListItems.FindColumn(ColumnName, True)
        r(c) = Trim(v.ToString)
        i += 1
      Next
      tblListItems.AddRow(r)
    Next
    tblListItems.TableAdapter.Save(tblListItems)
  End Sub

  ''' <summary>
  ''' A data source ID of Guid.Empty skips the data source filter. The shared-or-owned condition and
  ''' the permission restriction always apply.
  ''' </summary>
  Public Shared Function FindLists(DataSourceID As Guid) As FENSALIX_ListDataTable
    Dim tblLists As FENSALIX_ListDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListDataTable)(Nothing)
    Dim df As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblLists)
    df.Columns.AddAllColumns(True, False)

    If DataSourceID <> Guid.Empty Then
      df.Filters.AddRow(LogicAndOr.And, tblLists.DataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
    End If
    ' The bracket makes the filter read DataSource = X AND (IsShared OR Owner = current user), so
    ' the OR cannot widen the data source condition.
    df.Filters.StartBracketBlock()
    df.Filters.AddRow(LogicAndOr.And, tblLists.IsSharedColumn, FilterOperator.OperatorEquals, True, False)
    df.Filters.AddRow(LogicAndOr.Or, tblLists.OwnerSystemUserIDColumn, FilterOperator.OperatorEquals, FENSALIX_SystemUserDataTable.CurrentSystemUserID, False)
    df.Filters.EndBracketBlock()
    tblLists.OnlyLoadRowsUserHasPermissionsFor = True
    tblLists.TableAdapter.Load(tblLists, df)

    Return tblLists
  End Function

  Public Shared Sub RemoveListItems(ListID As Guid, Items As List(Of FENSALIXListItem))
    FENSALIXCheck.CheckGuidNotEmpty(ListID, "ListID")
    FENSALIXCheck.CheckNotNothing(Items, "Items")

    Dim tblListItems = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Nothing)
    ' Loads only rows of this list, with KeyColumn1Value selected, so the matches below search
    ' that list alone.
    Dim DefaultView = FENSALIXDataViewDataSet.CreateDataViewDefault(tblListItems)
    DefaultView.Columns.EnsureColumnIsSelected(True, False, tblListItems.KeyColumn1ValueColumn)
    DefaultView.Filters.SetColumnFilter(tblListItems.ListIDColumn, ListID)
    tblListItems.TableAdapter.Load(tblListItems, DefaultView)

    ' With no rows loaded there is nothing to delete, and no save is made.
    If tblListItems.Rows.Count > 0 Then
      Dim MadeChanges As Boolean = False
      For Each lp In Items
        ' Items without a matching row are skipped. The table is saved only if at least one row
        ' was deleted.
        Dim r = tblListItems.FindByKeyColumnValues(lp.PrimaryKeyValues)
        If r IsNot Nothing Then
          r.Delete()
          MadeChanges = True
        End If
      Next
      If MadeChanges Then
        tblListItems.TableAdapter.Save(tblListItems)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Deletes, in one adapter call, every list item whose KeyColumn1Value equals any given value and
  ''' whose list belongs to DataSourceID. Only the first key column is compared.
  ''' </summary>
  Public Shared Sub RemoveItemsFromAllRelevantLists(DataSourceID As Guid, ItemPKValues As Object())
    FENSALIXCheck.CheckCondition(ItemPKValues.Length > 0, "ItemPKValues was empty")
    'Create a view of list items that need to be deleted.
    Dim tblListItems As FENSALIX_ListItemDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)()
    Dim df = FENSALIXDataViewDataSet.CreateDataView(tblListItems)

    df.Filters.StartBracketBlock()
    For Each PkValue In ItemPKValues
      ' Each value is ORed inside the bracket, so values A and B give (KeyColumn1Value = A OR
      ' KeyColumn1Value = B).
      df.Filters.AddRow(LogicAndOr.Or, tblListItems.KeyColumn1ValueColumn, FilterOperator.OperatorEquals, PkValue, False)
    Next
    df.Filters.EndBracketBlock()


    'Find the lists that are relevant. They should belong to a relevant datasource
    Dim tblLists As FENSALIX_ListDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListDataTable)()
    Dim Defaultview As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblLists)
    Defaultview.Filters.SetColumnFilter(tblLists.DataSourceIDColumn, DataSourceID)

    'find the link that connected the listdatatable to this datatable, and use the ID to filter the lists table.
    Dim DataSourceLinkID As Guid = Guid.Empty
    ' The link between the item and list data sources is accepted in either parent/child
    ' direction. If no link is found, the ID stays Guid.Empty.
    For Each l In tblListItems.DataSourceDefinition.Links
      If (l.ParentDataSourceID = tblListItems.DataSourceID AndAlso l.ChildDataSourceID = tblLists.DataSourceID) OrElse
         (l.ChildDataSourceID = tblListItems.DataSourceID AndAlso l.ParentDataSourceID = tblLists.DataSourceID) Then
        DataSourceLinkID = l.DataSourceLinkID.GetValueOrDefault()
        Exit For
      End If
    Next
    ' Ties the item filter through the link to the data-source-filtered lists view, so only items
    ' in that source's lists match.
    df.Filters.AddRow(DataSourceLinkID, Defaultview.GetMainDataViewRow.DataViewID.Value, Defaultview)

    ' Deletes through the filter directly, without loading the rows first.
    tblListItems.TableAdapter.Delete(tblListItems, df)
  End Sub

End Class
