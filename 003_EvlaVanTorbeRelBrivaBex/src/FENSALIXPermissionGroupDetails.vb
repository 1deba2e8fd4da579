' Shows and edits one permission group's links: its child groups, its parent groups, its user
' memberships and its allocated object actions, each in a grid filtered by the current row's
' PermissionGroupID. InitialiseFormForDataRowCore calls the four Setup methods in turn once the
' row is set. The user and action setups also rebuild the matching "available" grid, which uses a
' NotExists linked filter to hide anything already linked to the group. The allocUsers and
' allocItems controls raise AllocateUnallocate; their handlers save new mapping rows or delete the
' selected non-fixed ones, then flag both grids of the pair for reloading. Several Setup and
' filter methods are Overridable hooks.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPermissionGroupDetails

    Private m_tblAvailItems As VallaDor.FENSALIX_Permission_ObjectActionDataTable = _
        FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_Permission_ObjectActionDataTable)(Me)
    Private m_dstAvailItemsView As VallaDor.FENSALIXDataViewDataSet

    ''' <summary>
    ''' The object type pickers are initialised only at run time, never in the designer. Each alloc
    ''' control is then paired with its available grid and its allocated grid, so its move events
    ''' act on those selections.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        If (FENSALIXEnvironmentLibrary.IsDesignTime() = False) Then
            Me.FensalixPermissionObjectTypePickerAvailable.Initialise()
            Me.FensalixPermissionObjectTypePickerAllocated.Initialise()
        End If

        Me.allocUsers.SetAvailableAllocatedGrids(Me.grdAvailableUsers, Me.grdGroupUsers, True, True)
        Me.allocItems.SetAvailableAllocatedGrids(Me.grdAvailableItems, Me.grdGroupItems, True, True)
    End Sub

    ''' <summary>
    ''' Child data can be added only when the form is not in NewRecord mode and MakeReadOnly is off.
    ''' Every mapping row written by the handlers takes this group's PermissionGroupID.
    ''' </summary>
    Private ReadOnly Property AllowAddChildData() As Boolean
        Get
            Return (Me.FormDataMode <> FormDataMode.NewRecord) AndAlso (Me.MakeReadOnly = False)
        End Get
    End Property

    ''' <summary>
    ''' When True, this forces fields read-only, disables the commands on both group-group grids,
    ''' and makes both allocation handlers return at once.
    ''' </summary>
    Public Property MakeReadOnly() As Boolean
    ''' <summary>
    ''' This is the re-entrancy flag for allocItems_AllocateUnallocate. It stays set while that
    ''' handler runs and is cleared in its Finally block, so a second call that arrives in the
    ''' meantime exits without doing anything.
    ''' </summary>
    Private m_blnDisableallocItems_AllocateUnallocate As Boolean = False

    ''' <summary>
    ''' This is a hook. When a subclass returns False, both the child and parent group grids add an
    ''' IsFixed = False filter and hide fixed memberships.
    ''' </summary>
    Protected Overridable ReadOnly Property ShowFixedChildGroupsMemberships() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' This is a hook for the users grid. It is read only on that grid's first initialisation,
    ''' because the filter is added inside the GetHasBeenInitialised block.
    ''' </summary>
    Protected Overridable ReadOnly Property ShowFixedGroupUserMemberships() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Fields become read-only if the group row is fixed or if MakeReadOnly is set. A fixed group
    ''' on its own does not set MakeReadOnly, so the alloc controls and grid commands stay enabled
    ''' for it. The base call comes first, and the Setup methods after it read
    ''' Me.DataRow.PermissionGroupID.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)

        ' IsFixed is nullable. Nothing is treated the same as False, meaning not fixed.
        If (CType(Row, VallaDor.FENSALIX_Permission_GroupRow).IsFixed IsNot Nothing) Then
            If (CType(Row, VallaDor.FENSALIX_Permission_GroupRow).IsFixed.Value = True) Then
                MakeFieldsReadOnly = True
            End If
        End If

        If (Me.MakeReadOnly = True) Then
            MakeFieldsReadOnly = True
        End If

        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        SetupPermissionGroupGroupGrid()
        SetupPermissionGroupGroupGrid_Parent()
        SetupGroupUsersGrid()
        SetupPermissionGroupActionsGrid()


        ' Both handlers check AllowAddChildData again, so an event raised while a control is
        ' disabled still does nothing.
        Me.allocUsers.Enabled = AllowAddChildData
        Me.allocItems.Enabled = AllowAddChildData

    End Sub

    ''' <summary>
    ''' This grid lists the groups contained in this one, i.e. the rows whose
    ''' ParentPermissionGroupID is this group. Unlike the other setups, it creates a new table and
    ''' view on every call rather than reusing the grid's own through GetTable/GetView.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupGroupGrid()

        Dim tblChildGroups As VallaDor.CCC_Permission_GroupGroupDataTable = FENSALIXObjectFactory.CreateObject(Of VallaDor.CCC_Permission_GroupGroupDataTable)(Me)
        Dim View As VallaDor.FENSALIXDataViewDataSet = _
            VallaDor.FENSALIXDataViewDataSet.CreateDataView(tblChildGroups)

        View.Filters.SetColumnFilter(tblChildGroups.ParentPermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)

        View.Columns.EnsureColumnIsSelected(True, False, tblChildGroups.ChildGroupNameColumn)

        If (Me.ShowFixedChildGroupsMemberships = False) Then
            View.Filters.SetColumnFilter(tblChildGroups.IsFixedColumn, False)
        End If

        ' These commands depend only on MakeReadOnly, not on whether the group is fixed.
        Me.grdChildGroups.NewRecordCommand.IsEnabled = (Me.MakeReadOnly = False)
        Me.grdChildGroups.DeleteCommand.IsEnabled = (Me.MakeReadOnly = False)
        Me.grdChildGroups.ViewDetailsCommand.IsEnabled = (Me.MakeReadOnly = False)

        Me.grdChildGroups.SetDataSource(tblChildGroups, View)

    End Sub


    ''' <summary>
    ''' A row added in this grid gets the current group as its parent, so it matches the grid's
    ''' filter as soon as it is created.
    ''' </summary>
    Private Sub grdChildGroups_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdChildGroups.CustomDefaultValues
        Dim rowChildGroup As VallaDor.CCC_Permission_GroupGroupRow = TryCast(e.Row, VallaDor.CCC_Permission_GroupGroupRow)

        If (rowChildGroup IsNot Nothing) Then
            rowChildGroup.ParentPermissionGroupID = DataRow.PermissionGroupID.Value
        End If
    End Sub

    ''' <summary>
    ''' Adding or removing a child link marks the form's current group row for reloading. The parent
    ''' grid does the same below.
    ''' </summary>
    Private Sub grdChildGroups_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdChildGroups.DataChanged
        Me.CurrentRowNeedsReloading = True
    End Sub

    ''' <summary>
    ''' This mirrors the child grid: it filters on ChildPermissionGroupID, so each row names a group
    ''' that contains this one. Columns are selected only on first initialisation. The ID filter is
    ''' set on every call, so opening a different row refilters the same view.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupGroupGrid_Parent()

        With Me.grdParentGroups

            Dim tblChildGroups As VallaDor.CCC_Permission_GroupGroupDataTable = .GetTable(Of VallaDor.CCC_Permission_GroupGroupDataTable)()
            Dim View As VallaDor.FENSALIXDataViewDataSet = .GetView(tblChildGroups)

            If .GetHasBeenInitialised = False Then
                View.Columns.EnsureColumnIsSelected(True, False, tblChildGroups.ParentGroupNameColumn)
            End If

            View.Filters.SetColumnFilter(tblChildGroups.ChildPermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)

            ' The parent grid is also governed by ShowFixedChildGroupsMemberships. There is no
            ' separate hook for parents.
            If (Me.ShowFixedChildGroupsMemberships = False) Then
                View.Filters.SetColumnFilter(tblChildGroups.IsFixedColumn, False)
            End If

            .NewRecordCommand.IsEnabled = (Me.MakeReadOnly = False)
            .DeleteCommand.IsEnabled = (Me.MakeReadOnly = False)
            .ViewDetailsCommand.IsEnabled = (Me.MakeReadOnly = False)

            .SetDataSource(tblChildGroups, View)

        End With
    End Sub

    ''' <summary>
    ''' A new row here gets the current group as its child, which is the reverse of
    ''' grdChildGroups_CustomDefaultValues.
    ''' </summary>
    Private Sub grdParentGroups_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdParentGroups.CustomDefaultValues
        Dim rowParentGroup As VallaDor.CCC_Permission_GroupGroupRow = TryCast(e.Row, VallaDor.CCC_Permission_GroupGroupRow)

        If (rowParentGroup IsNot Nothing) Then
            rowParentGroup.ChildPermissionGroupID = DataRow.PermissionGroupID.Value
        End If
    End Sub

    Private Sub grdParentGroups_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdParentGroups.DataChanged
        Me.CurrentRowNeedsReloading = True
    End Sub

    ''' <summary>
    ''' The users grid reuses the grid's own table and view. Column choices, the sort and the
    ''' optional fixed filter are applied once. The group ID filter is applied on every call. The
    ''' available users grid is rebuilt at the end so the two sides stay in step.
    ''' </summary>
    Protected Overridable Sub SetupGroupUsersGrid()

        With Me.grdGroupUsers

            Dim tblMappings As VallaDor.FENSALIX_Permission_GroupUserDataTable = .GetTable(Of VallaDor.FENSALIX_Permission_GroupUserDataTable)()
            Dim View As VallaDor.FENSALIXDataViewDataSet = .GetView(tblMappings)

            .InitialRowLoadLimit = 0

            If .GetHasBeenInitialised = False Then

                ' IsFixed and PermissionGroupUserID are read from the selected rows in
                ' allocUsers_AllocateUnallocate, so the view must carry these columns even when
                ' they are not shown.
                View.Columns.EnsureColumnIsSelected(False, False, tblMappings.SystemUserIDColumn)
                View.Columns.EnsureColumnIsSelected(False, False, tblMappings.IsFixedColumn)

                View.Columns.EnsureColumnsAreSelected( _
                    True, False, tblMappings.UserNameColumn, tblMappings.UserFirstNamesColumn, tblMappings.UserSurnameColumn)

                View.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, tblMappings.UserNameColumn)

                If (Me.ShowFixedGroupUserMemberships = False) Then
                    View.Filters.SetColumnFilter(tblMappings.IsFixedColumn, False)
                End If

            End If

            ' This filter is outside the first-initialisation block, so it always follows the
            ' current DataRow.
            View.Filters.SetColumnFilter(tblMappings.PermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)

            .SetDataSource(tblMappings, View)

            SetupGroupUsersGridAvailableUsers()

        End With

    End Sub

    ''' <summary>
    ''' The available users grid lists system users who have no GroupUser row for this group. For
    ''' example, if users A, B and C exist and only B is in the group, the grid shows A and C.
    ''' </summary>
    Protected Overridable Sub SetupGroupUsersGridAvailableUsers()
        With Me.grdAvailableUsers

            Dim tblSystemUsers As VallaDor.FENSALIX_SystemUserDataTable = .GetTable(Of VallaDor.FENSALIX_SystemUserDataTable)()
            Dim View As VallaDor.FENSALIXDataViewDataSet = .GetView(tblSystemUsers)

            If .GetHasBeenInitialised = False Then
                View.Columns.AddPKColumns()
                View.Columns.EnsureColumnsAreSelected(True, False, tblSystemUsers.UserNameColumn, tblSystemUsers.FirstNamesColumn, tblSystemUsers.SurnameColumn)
                View.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, tblSystemUsers.UserNameColumn, True)
            End If

            ' The linked filter below is added again on each call, so non-user expressions from
            ' earlier calls are cleared first.
            View.Filters.RemoveAllNonUserExpressions()

            'display only available users in the grdavailableusers panel
            Dim tblGroupUser As VallaDor.FENSALIX_Permission_GroupUserDataTable = _
                FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_Permission_GroupUserDataTable)(Me)

            ' View2 selects this group's GroupUser rows. OperatorNotExists then keeps only the
            ' system users that have no match among them.
            Dim View2 As VallaDor.FENSALIXDataViewDataSet = _
                VallaDor.FENSALIXDataViewDataSet.CreateDataView(tblGroupUser)

            View2.Filters.SetColumnFilter(tblGroupUser.PermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)

            View.Filters.AddLinkedFilter(View2)._Operator = VallaDor.FilterOperator.OperatorNotExists

            ' The subclass hook runs after the built-in filters and before SetDataSource, so it
            ' can only narrow the list further.
            AdditionalFilterForGridOfAvailableUsers(View, tblSystemUsers)
            .SetDataSource(tblSystemUsers, View)

        End With
    End Sub

    ''' <summary>
    ''' This is empty by default. Override it to add filters on the available users view.
    ''' </summary>
    Protected Overridable Sub AdditionalFilterForGridOfAvailableUsers(ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal Table As VallaDor.FENSALIX_SystemUserDataTable)

    End Sub

    ''' <summary>
    ''' Allocate builds one GroupUser row for each selected available user, copies the user's ID and
    ''' names plus this group's name and ID, and saves them all in a single call. Unallocate deletes
    ''' the selected memberships that are not fixed. Either way, both user grids are then flagged
    ''' for reloading.
    ''' </summary>
    Private Sub allocUsers_AllocateUnallocate(ByVal sender As Object, ByVal e As BrivaBex.FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles allocUsers.AllocateUnallocate

        If (Me.AllowAddChildData = False) Then
            Return
        End If

        Dim tblMapping As VallaDor.FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_Permission_GroupUserDataTable)(Me)

        If (e.Direction = VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow) Then

            Dim rowsSelected As VallaDor.FENSALIXDataRow() = Me.grdAvailableUsers.SelectedRows
            For intRow As Integer = 0 To rowsSelected.Length - 1
                Dim rowGroupUserToAdd As VallaDor.FENSALIX_SystemUserRow = CType(rowsSelected(intRow), VallaDor.FENSALIX_SystemUserRow)

                Dim rowGroupUser As VallaDor.FENSALIX_Permission_GroupUserRow = tblMapping.NewRow()

                rowGroupUser.SystemUserID = rowGroupUserToAdd.SystemUserID
                rowGroupUser.UserName = rowGroupUserToAdd.UserName
                rowGroupUser.UserSurname = rowGroupUserToAdd.Surname
                rowGroupUser.UserFirstNames = rowGroupUserToAdd.FirstNames
                rowGroupUser.PermissionGroupName = Me.DataRow.GroupName
                rowGroupUser.PermissionGroupID = Me.DataRow.PermissionGroupID.Value

                tblMapping.AddRow(rowGroupUser)

            Next

            ' There is one Save for all the new rows. With no selection, the loop adds nothing
            ' before this Save.
            tblMapping.TableAdapter.Save(tblMapping)

            Me.RefreshGridsOfAvailableUsers()

        Else

            ' This flag lets one warning be shown after the loop instead of one warning for each
            ' fixed row.
            Dim blnTriedToRemoveFixedUser As Boolean = False

            Dim strListOfRowsToDelete As New System.Text.StringBuilder

            For Each rowGroupUser As VallaDor.FENSALIX_Permission_GroupUserRow In Me.grdGroupUsers.SelectedRows

                If (rowGroupUser.IsFixed IsNot Nothing) Then
                    If (rowGroupUser.IsFixed.Value = True) Then
                        blnTriedToRemoveFixedUser = True
                        Continue For
                    End If
                End If

                ' The IDs are built into a braced, comma-separated list. For example, with
                ' selected IDs 7, 9 and 12 where 9 is fixed, the list becomes "{7},{12}".
                If (strListOfRowsToDelete.Length > 0) Then
                    strListOfRowsToDelete.Append(",")
                End If
                strListOfRowsToDelete.Append("{")
                strListOfRowsToDelete.Append(rowGroupUser.PermissionGroupUserID.Value)
                strListOfRowsToDelete.Append("}")
            Next

            ' Nothing is loaded or saved if every selected row was fixed or nothing was selected.
            If (strListOfRowsToDelete.Length > 0) Then

                Dim View As VallaDor.FENSALIXDataViewDataSet = _
                    VallaDor.FENSALIXDataViewDataSet.CreateDataView(tblMapping)

                ' The rows are reloaded by ID into tblMapping and deleted from there, not from the
                ' grid's rows. The bracketed (IsFixed blank OR IsFixed = False) test repeats the
                ' fixed check when the rows are loaded.
                View.Filters.AddRow(VallaDor.LogicAndOr.[And], tblMapping.PermissionGroupUserIDColumn, VallaDor.FilterOperator.OperatorInList, strListOfRowsToDelete.ToString(), False)
                View.Filters.StartBracketBlock()
                View.Filters.AddRow(VallaDor.LogicAndOr.[And], tblMapping.IsFixedColumn, VallaDor.FilterOperator.OperatorIsBlank, Nothing, False)
                View.Filters.AddRow(VallaDor.LogicAndOr.[Or], tblMapping.IsFixedColumn, VallaDor.FilterOperator.OperatorEquals, False, False)
                View.Filters.EndBracketBlock()

                ' PK and description columns are added so the loaded rows carry their keys for the
                ' Delete and Save that follow.
                View.Columns.AddDescriptionColumns()
                View.Columns.AddPKColumns()

                tblMapping.Load(View)

                ' Delete rows
                For Each row As VallaDor.FENSALIX_Permission_GroupUserRow In tblMapping.Select()
                    row.Delete()
                Next

                tblMapping.Save()
                Me.RefreshGridsOfAvailableUsers()

            End If

            ' The warning appears even when other selected users were removed.
            If (blnTriedToRemoveFixedUser = True) Then
                FENSALIXMessagePresentation.ShowMessage("At least one of the selected users could not be removed from the group as they are fixed", "Could not remove at least one user", Me, Me.allocUsers, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If

        End If

    End Sub

    ''' <summary>
    ''' A move changes both lists, so both grids are marked for reloading.
    ''' </summary>
    Protected Overridable Sub RefreshGridsOfAvailableUsers()
        Me.grdGroupUsers.SetDataAsNeedsReloading()
        Me.grdAvailableUsers.SetDataAsNeedsReloading()
    End Sub

    ''' <summary>
    ''' The allocated actions grid is filtered to this group, so GroupName would be the same on
    ''' every row and is dropped from the view. PermissionObjectActionID and IsFixed are kept for
    ''' the unallocate handler.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupActionsGrid()

        With Me.grdGroupItems

            Dim tblActions As VallaDor.CCC_Permission_GroupObjectActionDataTable = .GetTable(Of VallaDor.CCC_Permission_GroupObjectActionDataTable)()
            Dim View As VallaDor.FENSALIXDataViewDataSet = .GetViewDefault(tblActions)

            If .GetHasBeenInitialised = False Then

                View.Columns.EnsureColumnIsSelected(False, False, tblActions.PermissionObjectActionIDColumn)
                View.Columns.EnsureColumnIsSelected(False, False, tblActions.IsFixedColumn)
                View.Columns.RemoveRow(tblActions.GroupNameColumn)

                View.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, tblActions.ObjectNameColumn, True)

            End If

            ' The filters live in their own overridable method, and they are applied again each
            ' time the allocated picker changes.
            SetupPermissionGroupActionsGrid_Filters(tblActions, View)

            .SetDataSource(tblActions, View)

            SetupPermissionGroupActionsGridAvailableActions()

        End With

    End Sub
    ''' <summary>
    ''' The group filter is always applied. The ObjectType filter follows the allocated picker: a
    ''' non-empty type adds it, and an empty or Nothing value removes it. In VB, Len(Nothing) is 0.
    ''' For example, selecting one type shows only that type's actions, and clearing the picker
    ''' shows all types again.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupActionsGrid_Filters(ByVal t As VallaDor.CCC_Permission_GroupObjectActionDataTable, ByVal v As VallaDor.FENSALIXDataViewDataSet)

        v.Filters.SetColumnFilter(t.PermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)
        Dim strObjectType As String = Me.FensalixPermissionObjectTypePickerAllocated.SelectedObjectType

        If (Len(strObjectType) > 0) Then
            v.Filters.SetColumnFilter(t.ObjectTypeColumn, strObjectType)
        Else
            v.Filters.RemoveColumnFilter(t.ObjectTypeColumn)
        End If
    End Sub
    ''' <summary>
    ''' A change of allocated type reruns the whole setup, which also rebuilds the available actions
    ''' grid.
    ''' </summary>
    Private Sub FensalixPermissionObjectTypePickerAllocated_SelectedObjectTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixPermissionObjectTypePickerAllocated.SelectedObjectTypeChanged
        Me.SetupPermissionGroupActionsGrid()
    End Sub

    ''' <summary>
    ''' The available actions grid lists object actions not yet allocated to this group. The sort is
    ''' set once; the filters and the subclass hook are applied on every call.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupActionsGridAvailableActions()

        With Me.grdAvailableItems

            Dim table As VallaDor.FENSALIX_Permission_ObjectActionDataTable = .GetTable(Of VallaDor.FENSALIX_Permission_ObjectActionDataTable)()
            Dim view As VallaDor.FENSALIXDataViewDataSet = .GetViewDefault(table)

            If .GetHasBeenInitialised() = False Then
                view.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, table.ObjectNameColumn)
            End If

            Me.SetupPermissionGroupActionsGridAvailableActions_Filters(table, view)
            Me.AdditionalFilterForGridOfAvailableActions(view, table)

            .SetDataSource(table, view)

        End With

    End Sub
    ''' <summary>
    ''' The same NotExists pattern as the available users grid is used here, against this group's
    ''' GroupObjectAction rows. An empty picker value on the available side simply adds no
    ''' ObjectType filter.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGroupActionsGridAvailableActions_Filters(ByVal t As VallaDor.FENSALIX_Permission_ObjectActionDataTable, ByVal v As VallaDor.FENSALIXDataViewDataSet)

        v.Filters.RemoveAllNonUserExpressions()

        Dim tblGroupUser As VallaDor.CCC_Permission_GroupObjectActionDataTable = _
            FENSALIXObjectFactory.CreateObject(Of VallaDor.CCC_Permission_GroupObjectActionDataTable)(Me)

        Dim View2 As VallaDor.FENSALIXDataViewDataSet = _
            VallaDor.FENSALIXDataViewDataSet.CreateDataView(tblGroupUser)

        View2.Filters.SetColumnFilter(tblGroupUser.PermissionGroupIDColumn, Me.DataRow.PermissionGroupID.Value)

        v.Filters.AddLinkedFilter(View2)._Operator = VallaDor.FilterOperator.OperatorNotExists


        Dim strObjectType As String = Me.FensalixPermissionObjectTypePickerAvailable.SelectedObjectType
        If (Len(strObjectType) > 0) Then
            v.Filters.SetColumnFilter(t.ObjectTypeColumn, strObjectType)
        End If
    End Sub
    ''' <summary>
    ''' Only the available side is rebuilt. The allocated grid keeps its own type filter.
    ''' </summary>
    Private Sub FensalixPermissionObjectTypePickerAvailable_SelectedObjectTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixPermissionObjectTypePickerAvailable.SelectedObjectTypeChanged
        Me.SetupPermissionGroupActionsGridAvailableActions()
    End Sub

    ''' <summary>
    ''' This is empty by default. Override it to narrow the available actions view.
    ''' </summary>
    Protected Overridable Sub AdditionalFilterForGridOfAvailableActions(ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal Table As VallaDor.FENSALIX_Permission_ObjectActionDataTable)

    End Sub

    ''' <summary>
    ''' This follows the same allocate/unallocate pattern as allocUsers_AllocateUnallocate, using
    ''' GroupObjectAction rows. It is also wrapped in the re-entrancy flag, and the Finally block
    ''' clears that flag even if a save throws.
    ''' </summary>
    Private Sub allocItems_AllocateUnallocate(ByVal sender As Object, ByVal e As BrivaBex.FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles allocItems.AllocateUnallocate

        If (Me.AllowAddChildData = False) Then
            Return
        End If

        If (m_blnDisableallocItems_AllocateUnallocate = True) Then
            Exit Sub
        End If
        ' The flag is set before the Try block. The early exits above leave it unchanged.
        m_blnDisableallocItems_AllocateUnallocate = True

        Try

            Dim tblActions As VallaDor.CCC_Permission_GroupObjectActionDataTable = FENSALIXObjectFactory.CreateObject(Of VallaDor.CCC_Permission_GroupObjectActionDataTable)(Me)

            If (e.Direction = VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow) Then

                Dim rowsSelected As VallaDor.FENSALIXDataRow() = Me.grdAvailableItems.SelectedRows
                For intRow As Integer = 0 To rowsSelected.Length - 1
                    Dim rowActionToAdd As VallaDor.FENSALIX_Permission_ObjectActionRow = CType(rowsSelected(intRow), VallaDor.FENSALIX_Permission_ObjectActionRow)

                    Dim rowAction As VallaDor.FENSALIX_Permission_GroupObjectActionRow = tblActions.NewRow

                    rowAction.PermissionObjectActionID = rowActionToAdd.PermissionObjectActionID
                    rowAction.ObjectName = rowActionToAdd.ObjectName
                    rowAction.ObjectType = rowActionToAdd.ObjectType
                    rowAction.ActionName = rowActionToAdd.ActionName
                    rowAction.ObjectCaption = rowActionToAdd.ObjectCaption
                    rowAction.PermissionGroupID = Me.DataRow.PermissionGroupID

                    tblActions.AddRow(rowAction)

                Next

                ' All new action rows are written in one Save.
                tblActions.TableAdapter.Save(tblActions)

                Me.RefreshAllocateTabData()

            Else

                Dim blnTriedToRemoveFixedAction As Boolean = False
                Dim strListOfRowsToDelete As New System.Text.StringBuilder

                ' Fixed actions are skipped and recorded in a flag. The IDs of the rest are joined
                ' the same way as for users, e.g. "{3},{8}".
                For Each rowActionToRemove As VallaDor.FENSALIX_Permission_GroupObjectActionRow In Me.grdGroupItems.SelectedRows


                    If (rowActionToRemove.IsFixed IsNot Nothing) Then
                        If (rowActionToRemove.IsFixed.Value = True) Then
                            blnTriedToRemoveFixedAction = True
                            Continue For
                        End If
                    End If

                    If (strListOfRowsToDelete.Length > 0) Then
                        strListOfRowsToDelete.Append(",")
                    End If

                    strListOfRowsToDelete.Append("{")
                    strListOfRowsToDelete.Append(rowActionToRemove.PermissionGroupObjectActionID.Value)
                    strListOfRowsToDelete.Append("}")
                Next

                If (strListOfRowsToDelete.Length > 0) Then

                    Dim View As VallaDor.FENSALIXDataViewDataSet = _
                        VallaDor.FENSALIXDataViewDataSet.CreateDataView(tblActions)

                    ' The deletion filter is reloaded by ID, with the IsFixed test again, so only
                    ' non-fixed rows end up in tblActions.
                    View.Filters.AddRow(VallaDor.LogicAndOr.[And], tblActions.PermissionGroupObjectActionIDColumn, VallaDor.FilterOperator.OperatorInList, strListOfRowsToDelete.ToString(), False)
                    View.Filters.StartBracketBlock()
                    View.Filters.AddRow(VallaDor.LogicAndOr.[And], tblActions.IsFixedColumn, VallaDor.FilterOperator.OperatorIsBlank, Nothing, False)
                    View.Filters.AddRow(VallaDor.LogicAndOr.[Or], tblActions.IsFixedColumn, VallaDor.FilterOperator.OperatorEquals, False, False)
                    View.Filters.EndBracketBlock()

                    View.Columns.AddDescriptionColumns()
                    View.Columns.AddPKColumns()

                    tblActions.Load(View)

                    ' Delete rows
                    For Each row As VallaDor.FENSALIX_Permission_GroupObjectActionRow In tblActions.Select()
                        row.Delete()
                    Next

                    tblActions.Save()

                    Me.RefreshAllocateTabData()

                End If

                ' One warning covers all skipped fixed actions and is shown after any deletions.
                If (blnTriedToRemoveFixedAction = True) Then
                    FENSALIXMessagePresentation.ShowMessage("At least one of the selected actions could not be removed from the group as they are fixed", "Could not remove at least one action", Me, Me.allocItems, MessageIconType.WarningMessage, MessageType.FadingMessage)
                End If

            End If

        Finally
            m_blnDisableallocItems_AllocateUnallocate = False
        End Try

    End Sub
    ''' <summary>
    ''' Both action grids are marked for reloading after a move, because each move changes both
    ''' lists.
    ''' </summary>
    Private Sub RefreshAllocateTabData()
        Me.grdGroupItems.SetDataAsNeedsReloading()
        Me.grdAvailableItems.SetDataAsNeedsReloading()
    End Sub

    ''' <summary>
    ''' This is refused while the form has unsaved edits. Otherwise it opens
    ''' FENSALIXEffectiveUserPermissions modally for this group's name.
    ''' </summary>
    Protected Overridable Sub OnShowEffectivePermissionsClick()
        If (Me.HasUserEditedData = True) Then
            FENSALIXMessagePresentation.ShowMessage("You must save all other changes to the Permission Group Row before showing effective permissions", "Unable to show permissions", Me, Me.btnShowPermissions)
            Return
        End If

        Dim Row As VallaDor.FENSALIX_Permission_GroupRow = Me.DataRow

        Dim frm As FENSALIXEffectiveUserPermissions = _
            FENSALIXObjectFactory.CreateObject(Of FENSALIXEffectiveUserPermissions)(Me)

        frm.Initialise(Row.GroupName, True)
        FENSALIXFormOpener.OpenFormModal(frm, Me)

    End Sub
    ''' <summary>
    ''' The click only delegates to the overridable method, so a subclass can replace what the
    ''' button does.
    ''' </summary>
    Private Sub btnShowPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowPermissions.Click
        OnShowEffectivePermissionsClick()
    End Sub

End Class
