' Runs the details form for a list record. On initialisation it decides control enablement and a
' read-only flag from the shared-list permissions, loads the list's child rows, and binds two
' grids: list items filtered by ListID, and permission-group links filtered by ListName. While the
' user edits, grid events keep the single permission object-action row and the group-link rows
' tied to the current ListName. ValidateForm creates default permission rows for shared lists
' before base validation runs. OnChangesStored deletes stored permission rows when a list is no
' longer shared, then reloads the navigator.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.CCCDataEntryForm
Public Class CCCListDetails
    Inherits CCCListDetailsInner

    ''' <summary>
    ''' Read-only flag handed to the base initialisation. It starts as the caller's value and is
    ''' replaced by the inverse of the add or edit permission only when the row is shared.
    ''' </summary>
    Protected m_blnMakeFieldsReadOnly As Boolean
    ''' <summary>
    ''' Order matters here. Permissions run first so the base receives the possibly tightened flag,
    ''' the grids are bound after the child data is loaded, and the edited flag is reset last.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)

        ' TryCast yields Nothing for a row that is not a list row, in which case
        ' InitialiseFormPermissions only stores the flag and leaves every control alone.
        InitialiseFormPermissions(TryCast(Row, CCC_ListRow), MakeFieldsReadOnly)
        ' Passes the field rather than the parameter. A shared list the user may not add or edit
        ' therefore opens read-only even when the caller asked for an editable form.
        MyBase.InitialiseFormForDataRowCore(Row, m_blnMakeFieldsReadOnly)
        'load the related child data:

        DataSet.LoadRelatedChildData(DataSet.List)
        'load sub-data grid(s):
        LoadGridDataSource_ListItems()
        LoadGridDataSource_PermissionGroup()
        ' Reset after the grids are bound so that loading data is not counted as a user edit.
        DataSet.HasUserEditedData = False
        ' The permission grid filter above was built from the name present before it is blanked
        ' here.
        If FormDataMode = FormDataMode.NewRecord Then
            DataRow.BeginEdit()
            DataRow.ListName = String.Empty
            DataRow.EndEdit()
        End If

    End Sub
    ''' <summary>
    ''' For shared lists, the read-only flag and grid commands follow the add permission for a new
    ''' record, or the edit permission otherwise, and the method exits early. For other lists, the
    ''' type group is enabled and every grid command is enabled. Example: editing a shared list
    ''' without edit permission gives read-only fields and disabled delete and new-group commands.
    ''' </summary>
    Protected Overridable Sub InitialiseFormPermissions(ListRow As CCC_ListRow, MakeFieldsReadOnly As Boolean)
        ' Kept as given when ListRow is Nothing or not shared; only the shared branch overrides
        ' it.
        m_blnMakeFieldsReadOnly = MakeFieldsReadOnly

        'CHECK OBJECT LEVEL PERMISSIONS
        If ListRow IsNot Nothing Then

            ' GetValueOrDefault treats a null IsShared as False, so such a row takes the
            ' non-shared path.
            If ListRow.IsShared.GetValueOrDefault Then
                Dim blnHasSharedListPermission As Boolean
                If FormDataMode = FormDataMode.NewRecord Then

                    blnHasSharedListPermission = ListRow.Table.DoesUserHaveAddPermissionForSharedLists
                    m_blnMakeFieldsReadOnly = Not blnHasSharedListPermission
                    ' For a new shared list the three grid commands copy optSharedList.Enabled,
                    ' which is the add permission.
                    optSharedList.Enabled = blnHasSharedListPermission
                    grdListItems.DeleteCommand.IsEnabled = optSharedList.Enabled
                    grdObjectGroups.NewRecordCommand.IsEnabled = optSharedList.Enabled
                    grdObjectGroups.DeleteCommand.IsEnabled = optSharedList.Enabled

                Else
                    blnHasSharedListPermission = ListRow.Table.DoesUserHaveEditPermissionForSharedLists
                    m_blnMakeFieldsReadOnly = Not blnHasSharedListPermission
                    ' Switching back to a private list depends on the delete permission,
                    ' separately from the edit permission that governs the grids.
                    optMyList.Enabled = ListRow.Table.DoesUserHaveDeletePermissionForSharedLists
                    grdListItems.DeleteCommand.IsEnabled = blnHasSharedListPermission
                    grdObjectGroups.NewRecordCommand.IsEnabled = blnHasSharedListPermission
                    grdObjectGroups.DeleteCommand.IsEnabled = blnHasSharedListPermission

                End If
                ' Leaves before the non-shared block, which would otherwise re-enable the commands
                ' set above.
                Exit Sub
            End If
        End If

        If ListRow IsNot Nothing Then
            grpType.Enabled = True

            ' Both branches read the add permission, so making a list shared depends on that
            ' permission in either mode.
            If FormDataMode = FormDataMode.NewRecord Then
                Dim blnCanCreateSharedList As Boolean = ListRow.Table.DoesUserHaveAddPermissionForSharedLists

                optSharedList.Enabled = blnCanCreateSharedList
            Else
                optSharedList.Enabled = ListRow.Table.DoesUserHaveAddPermissionForSharedLists
            End If

            'can always edit
            grdListItems.DeleteCommand.IsEnabled = True

            grdObjectGroups.NewRecordCommand.IsEnabled = True
            grdObjectGroups.DeleteCommand.IsEnabled = True

        End If
    End Sub

    ''' <summary>
    ''' Builds the list-item view once per form instance, with primary keys and the row description
    ''' sorted ascending, filtered to this ListID. Later calls only reapply the ListID filter to the
    ''' existing view and rebind it.
    ''' </summary>
    Private Sub LoadGridDataSource_ListItems()

        If grdListItems.DataView Is Nothing Then
            Dim objDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSet.ListItem)
            objDataView.Columns.AddPKColumns()
            objDataView.Columns.EnsureColumnIsSelected(True, False, DataSet.ListItem.RowDescriptionColumn)
            objDataView.Filters.SetColumnFilter(DataSet.ListItem.ListIDColumn, DataRow.ListID)
            objDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataSet.ListItem.RowDescriptionColumn, True)
            grdListItems.SetDataSource(DataSet.ListItem, objDataView)
        Else 'data view object was already created for this instance of the details form:
            grdListItems.DataView.Filters.SetColumnFilter(DataSet.ListItem.ListIDColumn, DataRow.ListID)
            grdListItems.SetDataSource(DataSet.ListItem, grdListItems.DataView)
        End If

    End Sub
    ''' <summary>
    ''' On the first call it builds a view with all columns plus GroupName, filtered by ObjectName
    ''' equal to ListName, and loads the matching rows into the dataset table through it. It then
    ''' clears the filter before binding, so the filter serves only the load. Later calls reapply
    ''' the ListName filter to the existing view and rebind without loading.
    ''' </summary>
    Private Sub LoadGridDataSource_PermissionGroup()

        If grdObjectGroups.DataView Is Nothing Then
            Dim objDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSet.PermissionGroupObjectAction)
            objDataView.Columns.AddPKColumns()
            objDataView.Columns.AddAllColumns(False, False)
            objDataView.Columns.EnsureColumnIsSelected(True, False, DataSet.PermissionGroupObjectAction.GroupNameColumn)
            objDataView.Filters.SetColumnFilter(DataSet.PermissionGroupObjectAction.ObjectNameColumn, DataRow.ListName)
            DataSet.PermissionGroupObjectAction.Load(objDataView)
            objDataView.Filters.Clear()
            grdObjectGroups.SetDataSource(DataSet.PermissionGroupObjectAction, objDataView)
        Else 'data view object was already created for this instance of the details form:
            grdObjectGroups.DataView.Filters.SetColumnFilter(DataSet.PermissionGroupObjectAction.ObjectNameColumn, DataRow.ListName)
            grdObjectGroups.SetDataSource(DataSet.PermissionGroupObjectAction, grdObjectGroups.DataView)
        End If

    End Sub


    ''' <summary>
    ''' Any grid change marks the form as edited.
    ''' </summary>
    Private Sub grdObjectGroups_DataChanged(sender As Object, e As EventArgs) Handles grdObjectGroups.DataChanged
        HasUserEditedData = True
    End Sub

    ''' <summary>
    ''' Blocks adding a permission group until a list name exists, because the permission rows are
    ''' keyed by ListName. Otherwise it makes sure the object-action row exists. When editing a
    ''' shared list, it also copies the current name into that row.
    ''' </summary>
    Private Sub grdObjectGroups_NewRecordCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdObjectGroups.NewRecordCommandExecuting
        If CCCBlankLibrary.IsBlank(ListNameCCCField.Value) Then

            CCCMessagePresentation.ShowMessage("Please enter a list name before assigning a permission group.", "Invalid Action", Me, grdObjectGroups.NewRecordButton)
            e.Cancel = True
            Exit Sub
        End If

        'create a PermissionObjectAction row for this list if one has not already been created
        If DataSet.PermissionObjectAction.Rows.Count = 0 Then
            CreateNewObjectActionRowWithDefaultValues()
        End If
        ' Requires exactly one object-action row; with zero or several rows the name is not
        ' refreshed here.
        If Me.optSharedList.Checked AndAlso FormDataMode = FormDataMode.EditRecord AndAlso DataSet.PermissionObjectAction.Rows.Count = 1 Then

            'we need to force the object action name to be updated
            DataRow.EndEdit()
            ' The list row's EndEdit just above commits any pending name change, so the name
            ' copied here is the committed one.
            DataSet.PermissionObjectAction.Rows(0).BeginEdit()
            TryCast(DataSet.PermissionObjectAction.Rows(0), CCC_Permission_ObjectActionRow).ObjectName = DataRow.ListName.ToString
            DataSet.PermissionObjectAction.Rows(0).EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' New group-link rows take the list's current name as ObjectName; rows of any other type are
    ''' left untouched.
    ''' </summary>
    Private Sub grdObjectGroups_CustomDefaultValues(sender As Object, e As CCCDataRowEventArgs) Handles grdObjectGroups.CustomDefaultValues
        Dim objPermissionGroupObjectActionRow As CCC_Permission_GroupObjectActionRow = TryCast(e.Row, CCC_Permission_GroupObjectActionRow)
        If objPermissionGroupObjectActionRow IsNot Nothing Then
            objPermissionGroupObjectActionRow.ObjectName = DataRow.ListName
        End If
    End Sub

    ''' <summary>
    ''' Existing group links open a read-only permission-group form on its users tab. For new
    ''' records DetailsForm is left unset.
    ''' </summary>
    Private Sub grdViewPermissions_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdObjectGroups.CreateDetailsForm
        If Not e.IsNewRecord Then
            Dim objDetailsForm As CCCPermissionGroupDetails = CCCObjectFactory.CreateObject(Of CCCPermissionGroupDetails)(Me)
            objDetailsForm.MakeReadOnly = True
            objDetailsForm.tabDetails.SelectedTab = objDetailsForm.pagUsers
            e.DetailsForm = objDetailsForm
        End If
    End Sub

#Region " PERMISSION DATA "

    ''' <summary>
    ''' Callers check that the table is empty before calling, which keeps one object-action row per
    ''' list. The row takes the shared-list enum name, the action Open and the current ListName.
    ''' </summary>
    Private Sub CreateNewObjectActionRowWithDefaultValues()
        'CREATE A NEW OBJECT ACTION ROW (THERE WILL ONLY EVER BE 1 OF THESE FOR EACH SHARED LIST)
        Dim row As CCC_Permission_ObjectActionRow = CType(DataSet.PermissionObjectAction.NewRowWithDefaults(), CCC_Permission_ObjectActionRow)
        row.ObjectType = PermissionObjectType.SharedList.ToString()
        row.ActionName = "Open"
        row.ObjectName = DataRow.ListName
        DataSet.PermissionObjectAction.AddRow(row)

    End Sub
    ''' <summary>
    ''' Links the group returned by GetAllUsersGroupID to the first object-action row, and adds
    ''' nothing if that ID is Guid.Empty. It reads index 0, so an object-action row must already
    ''' exist.
    ''' </summary>
    Private Sub CreateNewGroupObjectActionRowWithDefaultValues()
        'Create a new GroupObjectAction record when the list is saved
        'If no groups or users are selected
        Dim gId As Guid = CCCPermissionsLibrary.GetAllUsersGroupID
        If gId <> Guid.Empty Then
            Dim row As CCC_Permission_GroupObjectActionRow = DataSet.PermissionGroupObjectAction.NewRow()
            row.PermissionGroupID = gId
            row.GroupName = "All Users"
            row.PermissionObjectActionID = DataSet.PermissionObjectAction(0).PermissionObjectActionID
            DataSet.PermissionGroupObjectAction.AddRow(row)
        End If

    End Sub

    ''' <summary>
    ''' For shared lists this guarantees one object-action row, and for a new list with no groups
    ''' chosen, an All Users group link. Example: a new shared list saved with no groups gets both
    ''' default rows. Then, shared or not, it refreshes the object-action name from ListName
    ''' whenever exactly one such row exists, before base validation runs.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        'if the list is shared, create a default CCC_Permission_ObjectActionRow
        If DataRow.IsShared.GetValueOrDefault Then

            If DataSet.PermissionObjectAction.Rows.Count = 0 Then
                CreateNewObjectActionRowWithDefaultValues()
            End If
            If FormDataMode = FormDataMode.NewRecord AndAlso DataSet.PermissionGroupObjectAction.Rows.Count = 0 Then
                CreateNewGroupObjectActionRowWithDefaultValues()
            End If
        End If
        If DataSet.PermissionObjectAction.Rows.Count = 1 Then

            'we need to force the object action name to be updated
            DataRow.EndEdit()
            DataSet.PermissionObjectAction.Rows(0).BeginEdit()
            TryCast(DataSet.PermissionObjectAction.Rows(0), CCC_Permission_ObjectActionRow).ObjectName = DataRow.ListName.ToString
            DataSet.PermissionObjectAction.Rows(0).EndEdit()
        End If
        Return MyBase.ValidateForm()

    End Function

#End Region

#Region " STORE DATA "

    ''' <summary>
    ''' Runs after the base class has stored the changes. Only an IsShared of False triggers the
    ''' deletion: a null IsShared makes the comparison Nothing, which If treats as false. The owning
    ''' form's navitator, when present, then reloads to show the change.
    ''' </summary>
    Protected Overrides Sub OnChangesStored()
        'call base class to stop current user from being locked out:
        MyBase.OnChangesStored()
        'if it is no longer a shared list, remove permissions
        If DataRow.IsShared <> True Then
            DeletePermissionRows()
        End If
        ' Both checks cover the case of no owning form or no navigator.
        If OKCommand.DataEntryForm IsNot Nothing Then
            If OKCommand.DataEntryForm.DataGridNavigator IsNot Nothing Then
                OKCommand.DataEntryForm.DataGridNavigator.ReloadListToShowChangedData()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows or hides the permissions tab to match optSharedList whenever the My List option
    ''' changes.
    ''' </summary>
    Private Sub optMyList_CheckedChanged(sender As Object, e As EventArgs) Handles optMyList.CheckedChanged
        pgPermissionGroups.TabVisible = optSharedList.Checked
    End Sub

    ''' <summary>
    ''' Only shows the tab; hiding it is left to the optMyList handler.
    ''' </summary>
    Private Sub optSharedList_CheckedChanged(sender As Object, e As EventArgs) Handles optSharedList.CheckedChanged
        If optSharedList.Checked Then
            pgPermissionGroups.TabVisible = True
        End If
    End Sub

    ''' <summary>
    ''' Joins every PermissionGroupObjectActionID in the table with commas for an in-list filter.
    ''' For example, ids a and b give "a,b". An empty table throws instead of returning an empty
    ''' string.
    ''' </summary>
    Private Function GetFilterValues_PermissionGroupObjectActionID() As String
        Dim strFilterValues As String = String.Empty
        For Each objRow As CCC_Permission_GroupObjectActionRow In DataSet.PermissionGroupObjectAction.Rows
            If String.IsNullOrEmpty(strFilterValues) Then
                strFilterValues = objRow.PermissionGroupObjectActionID.ToString
            Else
                strFilterValues = strFilterValues & "," & objRow.PermissionGroupObjectActionID.ToString
            End If
        Next
        If String.IsNullOrEmpty(strFilterValues) Then Throw New Exception("Cannot find PermissionGroupObjectActionID in the table CCC_Permission_GroupObjectAction.")
        Return strFilterValues
    End Function
    ''' <summary>
    ''' Performs the same join over each group-link row's PermissionObjectActionID, so the
    ''' object-action rows targeted are those the group links reference. An id repeats once per
    ''' group row that carries it.
    ''' </summary>
    Private Function GetFilterValues_PermissionObjectActionID() As String
        Dim strFilterValues As String = String.Empty
        For Each objRow As CCC_Permission_GroupObjectActionRow In DataSet.PermissionGroupObjectAction.Rows
            If String.IsNullOrEmpty(strFilterValues) Then
                strFilterValues = objRow.PermissionObjectActionID.ToString
            Else
                strFilterValues = strFilterValues & "," & objRow.PermissionObjectActionID.ToString
            End If
        Next
        If String.IsNullOrEmpty(strFilterValues) Then Throw New Exception("Cannot find PermissionObjectActionID in the table CCC_Permission_GroupObjectAction.")
        Return strFilterValues
    End Function

    ''' <summary>
    ''' Loads the matching stored rows into a fresh table through an in-list filter on their ids.
    ''' The dataset table's adapter then deletes them by the same view.
    ''' </summary>
    Private Sub DeletePermissionGroupObjectActionRows()
        Dim objPermissionGroupObjectActionDataTable As CCC_Permission_GroupObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me)
        Dim objDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(objPermissionGroupObjectActionDataTable)
        With objDataView
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(objPermissionGroupObjectActionDataTable.PermissionGroupObjectActionIDColumn, GetFilterValues_PermissionGroupObjectActionID, filterOperator.OperatorInList)
            objPermissionGroupObjectActionDataTable.TableAdapter.Load(objPermissionGroupObjectActionDataTable, objDataView)
            DataSet.PermissionGroupObjectAction.TableAdapter.Delete(DataSet.PermissionGroupObjectAction, objDataView)
        End With
    End Sub
    ''' <summary>
    ''' Mirrors the group-link deletion for object-action rows, with the ids taken from the
    ''' group-link table.
    ''' </summary>
    Private Sub DeletePermissionObjectActionRows()
        Dim objPermissionObjectActionDataTable As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
        Dim objDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(objPermissionObjectActionDataTable)
        With objDataView
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(objPermissionObjectActionDataTable.PermissionObjectActionIDColumn, GetFilterValues_PermissionObjectActionID, filterOperator.OperatorInList)
            objPermissionObjectActionDataTable.TableAdapter.Load(objPermissionObjectActionDataTable, objDataView)
            DataSet.PermissionObjectAction.TableAdapter.Delete(DataSet.PermissionObjectAction, objDataView)
        End With
    End Sub

    ''' <summary>
    ''' Runs only when My List is checked and group links exist, so both id filters have values to
    ''' build from. Group links are deleted before the object actions they reference.
    ''' </summary>
    Private Sub DeletePermissionRows()
        'delete related permission group rows if there are no users, also delete the object action and group object action rows

        If optMyList.Checked AndAlso DataSet.PermissionGroupObjectAction IsNot Nothing AndAlso DataSet.PermissionGroupObjectAction.Rows.Count > 0 Then
            DeletePermissionGroupObjectActionRows()
            DeletePermissionObjectActionRows()
        End If
    End Sub

#End Region

End Class
