' A details form for one permission object-action row, showing which permission groups hold the
' action, which do not, and which users end up assigned through them. Initialisation fills the
' authorized-groups grid filtered to this action, the unauthorized-groups grid through a
' not-exists link against the same group-action table, and the users grid. The allocate/unallocate
' control moves groups between the two grids by saving or deleting link rows directly, then marks
' both grids for reload. Fixed link rows are protected from both the delete command and
' unallocation, and a successful database save resets the permission cache.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPermissionActionDetails
    Inherits CCCbaseDetailsForm(Of CCC_Permission_ObjectActionRow, CCCPermissionObjectDataSet)

    ''' <summary>
    ''' The caller's MakeFieldsReadOnly is ignored: fields are editable only in the development
    ''' environment and read-only everywhere else.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            MakeFieldsReadOnly = False
        Else
            MakeFieldsReadOnly = True
        End If
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        grdUserGroups.SearchPanelType = CCCWinDataGrid.SearchPanelMode.ModeSearch

        ' Both group grids and the users grid filter on DataRow, so they are filled only after the
        ' base call has set up the row.
        AuthorizedGroups()
        UnAuthorizedGroups()
        UpdateUsersGrid()

        If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            Me.Text &= " (Fields editable in Design time only)"
        End If

        ' New records are always created as fixed.
        If Me.FormDataMode = FormDataMode.NewRecord Then
            Me.DataRow.IsFixed = True
        End If

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Each environment swaps which fields are visible: development shows the raw object name
        ' and the fixed and CAF flags instead of the caption, and other environments show only the
        ' caption.
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            'Developers want to see everything.

            fldObjectCaption.Visible = False

            fldObjectName.Visible = True
            fldIsFixed.Visible = True
            fldIsCAF.Visible = True
        
        Else
            'Non-developers want to see nice things
            fldObjectCaption.Visible = True

            fldObjectName.Visible = False
            fldIsFixed.Visible = False
            fldIsCAF.Visible = False
        End If

    End Sub

    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        ' Hooks the allocation control to the two grids, with the unauthorized user groups as the
        ' available side and this action's groups as the allocated side.
        AllocUnAllocPermission.SetAvailableAllocatedGrids(grdUserGroups, grdObjectGroups, True, True)

    End Sub

    ''' <summary>
    ''' Returns True as soon as any selected link row has IsFixed set to True. A null IsFixed counts
    ''' as not fixed, and an empty selection gives False.
    ''' </summary>
    Private Function SelectedGroupIsFixed() As Boolean
        Dim GroupIsFixed As Boolean = False
        If grdObjectGroups.SelectedRows.Length > 0 Then
            For Each Row As CCC_Permission_GroupObjectActionRow In grdObjectGroups.SelectedRows
                If Row.IsFixed.HasValue Then
                    If Row.IsFixed.Value Then
                        GroupIsFixed = True
                        Exit For
                    End If
                End If
            Next
        Else
            Return False
        End If
        Return GroupIsFixed
    End Function

    ''' <summary>
    ''' Only the delete command is checked. If any selected row is fixed, the whole delete is
    ''' cancelled and a message naming the object caption and action is shown beside the delete
    ''' button.
    ''' </summary>
    Protected Overridable Sub OnGridObjectGroupsCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs)
        If e.Command Is grdObjectGroups.DeleteCommand Then
            If SelectedGroupIsFixed() Then
                Dim Row As CCC_Permission_ObjectActionRow
                Row = DataRow
                CCCMessagePresentation.ShowMessage("Deleting one or more of the selected permission groups is not allowed." & vbCrLf & _
                                     " - The group is fixed for the action (" & Row.ObjectCaption & ", " & Row.ActionName & ").", _
                                     "Could not Delete Group", Me, grdObjectGroups.btnDelete, MessageIconType.InfoMessage)
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the overridable method so a derived form can change the delete check.
    ''' </summary>
    Private Sub grdObjectGroups_CommandExecuting(sender As Object, e As CCCCommandCancelEventArgs)
        OnGridObjectGroupsCommandExecuting(sender, e)
    End Sub

    ''' <summary>
    ''' The users list is loaded only while its tab is selected, so switching tabs is when it gets
    ''' refreshed.
    ''' </summary>
    Private Sub tabObject_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabObject.SelectedTabChanged

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(grdObjectGroups)

        UpdateUsersGrid()

    End Sub

    ''' <summary>
    ''' The permission cache is reset only when every rule passed and the form writes to the
    ''' database. A failed or unsaved store leaves cached permissions as they were.
    ''' </summary>
    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As VallaDor.FENSALIXBrokenRulesList
        Dim MyBrokenRulesList As CCCBrokenRulesList = MyBase.StoreChangesIfValid(IgnoreDataConflicts)

        If MyBrokenRulesList.IsAllValid AndAlso SavesChangesToDatabase Then
            CCCPermissionsLibrary.ResetPermissionCache()
        End If

        Return MyBrokenRulesList

    End Function

    ''' <summary>
    ''' While the form holds unsaved edits, the user list is hidden behind an out-of-date label
    ''' because it would not reflect those edits. Otherwise it is refetched, but only when the users
    ''' tab is the selected one.
    ''' </summary>
    Public Sub UpdateUsersGrid()

        If HasUserEditedData Then
            lblUsersOutOfDate.Visible = True
            grdUsers.Visible = False
        Else
            lblUsersOutOfDate.Visible = False
            grdUsers.Visible = True

            If tabObject.SelectedTab Is pagUsers Then
                ' Need to update the users grid, as the groups may have changed.
                Dim Table As CCC_SystemUserDataTable = CCCPermissionsLibrary.GetInstance.GetAllUsersAssignedToPermissionAction(DataRow.ObjectName, DataRow.ObjectType, DataRow.ActionName, DataRow.DataSourceID.GetValueOrDefault, DataRow.ScreenID.GetValueOrDefault)
                Dim View As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Table)
                ' Marks the table as already loaded and not reloadable, so the grid shows the rows
                ' just fetched.
                Table.AllowReloadData = False
                Table.HasLoadedData = True

                With View
                    .Columns.AddPKColumns()
                    .Columns.EnsureColumnIsSelected(True, False, Table.UserNameColumn)
                    grdUsers.SetDataSource(Table, View)
                End With
            End If
        End If

    End Sub

    Private Sub AuthorizedGroups()

        With grdObjectGroups
            Dim Table As CCC_Permission_GroupObjectActionDataTable = .GetTable(Of CCC_Permission_GroupObjectActionDataTable)
            Dim View As CCCDataViewDataSet = .GetView(Table)

            ' Columns are set up only on the first call, but the action filter is applied on every
            ' call so it follows the current DataRow.
            If .GetHasBeenInitialised = False Then
                View.Columns.AddPKColumns()
                View.Columns.EnsureColumnIsSelected(True, False, Table.GroupNameColumn)
                View.Columns.EnsureColumnIsSelected(False, False, Table.IsFixedColumn)
            End If
            View.Filters.SetColumnFilter(Table.PermissionObjectActionIDColumn, DataRow.PermissionObjectActionID)
            .SetDataSource(Table, View)
        End With

    End Sub

    Private Sub UnAuthorizedGroups()

        With grdUserGroups
            Dim Table As CCC_Permission_GroupDataTable
            Dim View As CCCDataViewDataSet

            Table = .GetTable(Of CCC_Permission_GroupDataTable)
            View = .GetView(Table)

            If .GetHasBeenInitialised = False Then
                View.Columns.AddPKColumns()
                View.Columns.EnsureColumnIsSelected(True, False, Table.GroupNameColumn)
                View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Table.GroupNameColumn)
            End If

            ' Clears earlier non-user filters so that repeated calls do not stack another linked
            ' filter.
            View.Filters.RemoveAllNonUserExpressions()
            ' Now do a linked filter ...
            Dim PermissionTable As CCC_Permission_GroupObjectActionDataTable
            PermissionTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me)
            Dim PermissionView As CCCDataViewDataSet
            PermissionView = CCCDataViewDataSet.CreateDataView(PermissionTable)
            PermissionView.Filters.SetColumnFilter(PermissionTable.PermissionObjectActionIDColumn, DataRow.PermissionObjectActionID, FilterOperator.OperatorEquals)

            ' With the not-exists operator, the grid keeps only groups that have no link row for
            ' this action, which is the complement of the authorized grid.
            Dim LinkedFilter As FENSALIX_DataView_FilterExpressionRow = View.Filters.AddLinkedFilter(PermissionView)
            LinkedFilter._Operator = FilterOperator.OperatorNotExists

            .SetDataSource(Table, View)
        End With

    End Sub

    Private Sub AllocUnAllocPermission_AllocateUnallocate(sender As Object, e As CCCAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles AllocUnAllocPermission.AllocateUnallocate
        Dim Table As CCC_Permission_GroupObjectActionDataTable

        Table = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)

        ' Allocation adds one link row per selected user group and saves them in one call. It then
        ' invalidates the group cache so the reloaded grids drop the moved groups.
        If e.Direction = CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then
            For Each Row As CCCDataRow In grdUserGroups.SelectedRows
                Dim NewRow As CCC_Permission_GroupObjectActionRow
                NewRow = Table.NewRow()
                NewRow.PermissionObjectActionID = DataRow.PermissionObjectActionID
                NewRow.PermissionGroupID = CType(Row("PermissionGroupID"), Guid)

                Table.AddRow(NewRow)
            Next
            Table.TableAdapter.Save(Table)

            CCCDataCache.InvalidateCacheForDataSource(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable), True)

            RefreshGrid()
        Else
            ' Unallocation skips fixed rows and joins the remaining link IDs into a list such as
            ' "{id1},{id2}" for an in-list filter.
            Dim IsAtLeastOneFixedGroup As Boolean = False

            Dim sb As New System.Text.StringBuilder
            For Each Row As CCC_Permission_GroupObjectActionRow In grdObjectGroups.SelectedRows
                If Row.IsFixed.HasValue Then
                    If Row.IsFixed.Value Then
                        IsAtLeastOneFixedGroup = True
                        Continue For
                    End If
                End If

                If sb.Length > 0 Then
                    sb.Append(",")
                End If
                sb.Append("{")
                sb.Append(Row.PermissionGroupObjectActionID)
                sb.Append("}")
                Continue For
            Next

            ' The list is empty when nothing is selected or every selected row is fixed, and then
            ' nothing is loaded or deleted.
            If sb.Length > 0 Then ' We can get Length = 0 if the Fixed fields are selected.
                Dim View As CCCDataViewDataSet
                View = CCCDataViewDataSet.CreateDataView(Table)
                View.Filters.AddRow(LogicAndOr.[And], Table.PermissionGroupObjectActionIDColumn, FilterOperator.OperatorInList, sb.ToString, False)
                View.Filters.AddRow(LogicAndOr.[And], Table.IsFixedColumn, FilterOperator.OperatorIsBlank, Nothing, False)
                View.Filters.AddRow(LogicAndOr.[And], Table.IsFixedColumn, FilterOperator.OperatorEquals, False, False)
                View.Columns.AddDescriptionColumns()

                View.Columns.AddPKColumns()
                ' The matching link rows are loaded into the fresh table, then each is marked
                ' deleted and the table is saved in one go.
                Table.Load(View)

                For Each Row As CCC_Permission_GroupObjectActionRow In Table.Select
                    Row.Delete()
                Next
                Table.Save()

                RefreshGrid()
            End If

            ' The warning appears whenever a fixed row was skipped, even if other rows were
            ' removed.
            If IsAtLeastOneFixedGroup Then
                CCCMessagePresentation.ShowMessage("At least one of the selected users could not be removed from the group as they are fixed", "Could not remove at least one user", Me, AllocUnAllocPermission, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both grids are only flagged for reload here, not reloaded at once.
    ''' </summary>
    Private Sub RefreshGrid()

        grdUserGroups.SetDataAsNeedsReloading()
        grdObjectGroups.SetDataAsNeedsReloading()

    End Sub

End Class
