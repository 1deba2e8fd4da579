' Shows system users, permission groups and object actions in three grids on one form. On load,
' outside design time, it initialises the object type picker, makes sure report actions exist,
' configures the actions grid's commands for the environment, then binds each grid. Binding
' creates a table through the factory, gets a view from an overridable Create method, adjusts its
' columns and filters, and then calls SetDataSource. Data changes in any grid reset the permission
' cache. Deleting fixed users or groups is blocked, and closing the form runs a group membership
' check.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPermissionsList
    Inherits CCCbaseForm

    ''' <summary>
    ''' Subclasses that return False here make LoadGroupsGrid add a filter that keeps only rows
    ''' whose IsFixed is False.
    ''' </summary>
    Protected Overridable ReadOnly Property ShowFixedGroups As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overridable ReadOnly Property ShowFixedUsers As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Builds the default view for the users table and also selects the last log-on time column.
    ''' </summary>
    Protected Overridable Function CreateUsersDataView(ByVal tbl As CCC_SystemUserDataTable) As CCCDataViewDataSet
        Dim V As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(tbl)
        V.Columns.EnsureColumnIsSelected(True, False, tbl.LastLogOnTimeColumn)
        Return V
    End Function

    Protected Overridable Function CreateGroupsDataView(ByVal tbl As CCC_Permission_GroupDataTable) As CCCDataViewDataSet
        Return CCCDataViewDataSet.CreateDataViewDefault(tbl)
    End Function

    ''' <summary>
    ''' Reuses the grid's current view when one exists, so the user's column and filter choices
    ''' survive the reload that follows a change in the picker. A new default view is built only on
    ''' the first load.
    ''' </summary>
    Protected Overridable Function CreateActionsDataView(ByVal tbl As CCC_Permission_ObjectActionDataTable) As CCCDataViewDataSet
        Dim V As CCCDataViewDataSet = Me.grdActions.DataView
        If V Is Nothing Then
            V = CCCDataViewDataSet.CreateDataViewDefault(tbl)
        End If
        V.Columns.EnsureColumnIsSelected(CCCEnvironmentLibrary.IsDevelopmentEnvironment, False, tbl.IsFixedColumn)
        ' Removes the object type filter from the previous call, so picking type A and then type B
        ' filters on B alone and not on both.
        V.Filters.RemoveAllNonUserExpressions()
        Dim TypeName As String = Me.CccPermissionObjectTypePicker1.SelectedObjectType
        ' Len returns 0 for Nothing as well as for an empty string, so when no type is selected no
        ' filter is set and actions of every type are listed.
        If Len(TypeName) > 0 Then
            V.Filters.SetColumnFilter(tbl.ObjectTypeColumn, TypeName)
        End If

        Return V
    End Function

    Protected Overridable Sub LoadUsersGrid()
        Dim W As CCC_SystemUserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)(Me)
        Dim V = Me.CreateUsersDataView(W)
        V.Columns.EnsureColumnIsSelected(False, False, W.IsFixedColumn.ColumnName)
        ' The IsFixed = False condition sits in its own bracket block, so it is grouped apart from
        ' any other filter expressions on the view.
        If Me.ShowFixedUsers = False Then
            V.Filters.StartBracketBlock()
            V.Filters.SetColumnFilter(W.IsFixedColumn, False, FilterOperator.OperatorEquals)
            V.Filters.EndBracketBlock()
        End If
        Me.grdUsers.SetDataSource(W, V)
    End Sub

    Protected Overridable Sub LoadGroupsGrid()
        ' The other-commands button is attached to the grid before binding;
        ' SetupGroupsGridCommands fills it with commands afterwards.
        Me.grdGroups.AddCustomButtons(Me.btnGroupsOtherCmds)

        Dim W As CCC_Permission_GroupDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)(Me)
        Dim V = Me.CreateGroupsDataView(W)

        V.Columns.EnsureColumnIsSelected(False, False, W.IsFixedColumn.ColumnName)

        'Add the Description column and set it as our key column
        Dim DescriptionColumnRow As CCC_DataView_ColumnRow = V.Columns.EnsureColumnIsSelected(True, False, W.DescriptionColumn)
        ' The description column shows an indicator icon and has a width of 60.
        DescriptionColumnRow.UseIndicatorIcon = True
        DescriptionColumnRow.ColumnWidth = 60
        If Me.ShowFixedGroups = False Then
            V.Filters.StartBracketBlock()
            V.Filters.SetColumnFilter(W.IsFixedColumn, False, FilterOperator.OperatorEquals)
            V.Filters.EndBracketBlock()
        End If
        Me.grdGroups.AllowDefaultViews = DefaultViewSettingsOptions.True
        Me.grdGroups.SetDataSource(W, V)

        ' Runs after SetDataSource and fetches the grid's command list from the grid that is now
        ' bound.
        SetupGroupsGridCommands()
    End Sub

    Protected Overridable Sub SetupGroupsGridCommands()
        ' Events on the command list are suspended while both commands are added and the button is
        ' filled, then turned back on.
        Dim Cmds = Me.grdGroups.GetCommands(True)
        With Cmds
            .SuspendEvents = True
            .EnsureCommandIsAdded(Me.ExportGroupCommand)
            .EnsureCommandIsAdded(Me.ImportGroupCommand)
            Me.btnGroupsOtherCmds.SetCommands(Me.grdGroups, New ICCCCommand() {Me.ExportGroupCommand, Me.ImportGroupCommand})
            .SuspendEvents = False
        End With
    End Sub

    Private m_ExportGroupCommand As CCCPermissionGroupExportCommand
    Public Property ExportGroupCommand As CCCPermissionGroupExportCommand
        Get
            ' Created lazily through the factory on first read and marked as a system command, so
            ' SetupGroupsGridCommands always receives an instance.
            If Me.m_ExportGroupCommand Is Nothing Then
                Dim C As CCCPermissionGroupExportCommand = CCCObjectFactory.CreateObject(Of CCCPermissionGroupExportCommand)(Me)
                C.IsSystemCommand = True
                Me.m_ExportGroupCommand = C
            End If
            Return Me.m_ExportGroupCommand
        End Get
        Set(value As CCCPermissionGroupExportCommand)
            ' Swaps the old instance for the new one in the grid's command list, stores it, then
            ' reruns the setup so the button also refers to the new command.
            Me.grdGroups.GetCommands(True).ReplaceCommand(Me.m_ExportGroupCommand, value)
            Me.m_ExportGroupCommand = value
            Me.SetupGroupsGridCommands()
        End Set
    End Property

    Private m_ImportGroupCommand As CCCPermissionGroupImportCommand
    Public Property ImportGroupCommand As CCCPermissionGroupImportCommand
        Get
            If Me.m_ImportGroupCommand Is Nothing Then
                Dim C As CCCPermissionGroupImportCommand = CCCObjectFactory.CreateObject(Of CCCPermissionGroupImportCommand)(Me)
                C.IsSystemCommand = True
                Me.m_ImportGroupCommand = C
            End If
            Return Me.m_ImportGroupCommand
        End Get
        Set(value As CCCPermissionGroupImportCommand)
            Me.grdGroups.GetCommands(True).ReplaceCommand(Me.m_ImportGroupCommand, value)
            Me.m_ImportGroupCommand = value
            Me.SetupGroupsGridCommands()
        End Set
    End Property

    ''' <summary>
    ''' Called on load and again on every picker change. It binds a newly created table each time,
    ''' while CreateActionsDataView may return the existing view.
    ''' </summary>
    Protected Overridable Sub LoadActionsGrid()
        Dim W As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
        Dim V = Me.CreateActionsDataView(W)

        Dim DescriptionColumnRow As CCC_DataView_ColumnRow = V.Columns.EnsureColumnIsSelected(True, False, W.ObjectDescriptionColumn)
        DescriptionColumnRow.UseIndicatorIcon = True
        DescriptionColumnRow.ColumnWidth = 60

        Me.grdActions.AllowDefaultViews = DefaultViewSettingsOptions.True
        Me.grdActions.SetDataSource(W, V)
    End Sub

    Protected Overrides Sub OnLoadSafe(ByVal e As EventArgs)
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            Me.CccPermissionObjectTypePicker1.Initialise()
            ' The actions table is created only to reach its table adapter. Report actions are
            ' ensured here, before LoadActionsGrid runs below, so the grid's data includes them.
            Dim O As FENSALIXTypedDataTableBase(Of CCC_Permission_ObjectActionRow, CCC_Permission_ObjectActionDataTableAdapter) = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
            O.TableAdapter.EnsureReportActionsArePresent()
        End If

        ' The grid's delete command is replaced before any grid is loaded. In development its New
        ' and Delete commands are shown with design-time captions; elsewhere Delete is hidden. The
        ' design tab is hidden in both cases.
        Me.grdActions.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCPermissionActionDeleteCommand)(Me)
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            Me.grdActions.NewRecordCommand.IsVisible = True
            Me.grdActions.DeleteCommand.IsVisible = True
            Me.grdActions.DeleteCommand.CommandName = "Delete (Design time only)"
            Me.grdActions.NewRecordCommand.CommandName = "New (Design time only)"
            Me.pgObjectsDesign.TabVisible = False
        Else
            Me.grdActions.DeleteCommand.IsVisible = False
            Me.pgObjectsDesign.TabVisible = False
        End If
        ' In design time no data is loaded, so the form can open in the designer without touching
        ' the database.
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            Me.LoadUsersGrid()
            Me.LoadGroupsGrid()
            Me.LoadActionsGrid()
        End If
        ' The application context and the users grid appearance are set after the grids are bound,
        ' and the base handler runs last.
        CCCApplicationContext.SetCurrentContext(Me)

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.grdUsers)

        MyBase.OnLoadSafe(e)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)
        Try
            ' Runs after the base close handling. Any exception is swallowed, so a failed
            ' membership check never stops the form from closing.
            CCCPermissionsLibrary.EnsureAllUsersBelongToCorrectGroups()
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' All three grid DataChanged handlers route to OnDataChanged, so an edit in any grid clears
    ''' the cached permissions.
    ''' </summary>
    Private Sub grdUsers_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdUsers.DataChanged
        Me.OnDataChanged()
    End Sub

    Private Sub grdActions_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdActions.DataChanged
        Me.OnDataChanged()
    End Sub

    Private Sub grdGroups_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGroups.DataChanged
        Me.OnDataChanged()
    End Sub

    Protected Overrides Sub OnChildFormClosed(sender As Object, e As CCCFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        ' Only a closing group details form triggers a refresh: the cached data for the groups
        ' table is invalidated and the list is reloaded so edits made there are shown.
        If TypeOf sender Is CCCPermissionGroupDetails Then
            CCCDataCache.InvalidateCacheForDataSource(Me.grdGroups.DataTable, False)
            Me.grdGroups.ReloadListToShowChangedData()
        End If
    End Sub

    Protected Overridable Sub OnDataChanged()
        CCCPermissionsLibrary.ResetPermissionCache()
    End Sub

    Protected Overridable Sub OnGridUsersCommandExecuting(ByVal sender As Object, ByVal e As CCCCommandCancelEventArgs)
        ' Only the users grid's delete command is checked. Setting e.Cancel stops the delete, and
        ' the message is anchored to the grid's delete button.
        If e.Command Is Me.grdUsers.DeleteCommand Then
            If Me.AnySelectedUserIsFixed() = True Then
                CCCMessagePresentation.ShowMessage("Could not delete the selected System User(s). At least one selected System User is fixed.", "Could not Delete System User(s)", Me, Me.grdUsers.btnDelete, MessageIconType.InfoMessage)
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub grdUsers_CommandExecuting(ByVal sender As Object, ByVal e As CCCCommandCancelEventArgs) Handles grdUsers.CommandExecuting
        Me.OnGridUsersCommandExecuting(sender, e)
    End Sub

    Protected Overridable Sub OnGridGroupsCommandExecuting(ByVal sender As Object, ByVal e As CCCCommandCancelEventArgs)
        ' Same rule as for users: deleting any selection that contains a fixed group is cancelled
        ' as a whole.
        If e.Command Is Me.grdGroups.DeleteCommand Then
            If Me.AnySelectedGroupIsFixed() = True Then
                CCCMessagePresentation.ShowMessage("Could not delete the selected Permission Group(s). At least one selected Permission Group is fixed.", "Could not Delete Permission Group(s)", Me, Me.grdGroups.btnDelete, MessageIconType.InfoMessage)
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub grdGroups_CommandExecuting(ByVal sender As Object, ByVal e As CCCCommandCancelEventArgs) Handles grdGroups.CommandExecuting
        Me.OnGridGroupsCommandExecuting(sender, e)
    End Sub

    Protected Overridable Function AnySelectedGroupIsFixed() As Boolean
        Dim Found As Boolean = False
        ' An empty selection returns False. Rows whose IsFixed is Nothing are skipped, and the
        ' loop stops at the first fixed row. With three rows selected and the second fixed, it
        ' returns True after checking two rows.
        If Me.grdGroups.SelectedRows.Length > 0 Then
            For Each dr As CCC_Permission_GroupRow In Me.grdGroups.SelectedRows
                If Not dr.IsFixed Is Nothing Then
                    If dr.IsFixed Then
                        Found = True
                        Exit For
                    End If
                End If
            Next
        Else
            Return False
        End If
        Return Found
    End Function

    Protected Overridable Function AnySelectedUserIsFixed() As Boolean
        Dim Found As Boolean = False
        ' Same rule as for groups: no selection gives False, a null IsFixed is ignored, and the
        ' first fixed row ends the loop with True.
        If Me.grdUsers.SelectedRows.Length > 0 Then
            For Each dr As CCC_SystemUserRow In Me.grdUsers.SelectedRows
                If Not dr.IsFixed Is Nothing Then
                    If dr.IsFixed Then
                        Found = True
                        Exit For
                    End If
                End If
            Next
        Else
            Return False
        End If
        Return Found
    End Function

    ''' <summary>
    ''' Exposes the grids so code outside the form can reach them.
    ''' </summary>
    Public ReadOnly Property GridUsers As CCCWinDataGrid
        Get
            Return Me.grdUsers
        End Get
    End Property

    Public ReadOnly Property GridGroups As CCCWinDataGrid
        Get
            Return Me.grdGroups
        End Get
    End Property

    Public ReadOnly Property GridActions As CCCWinDataGrid
        Get
            Return Me.grdActions
        End Get
    End Property

    Private Sub CccPermissionObjectTypePicker1_SelectedObjectTypeChanged(sender As Object, e As EventArgs) Handles CccPermissionObjectTypePicker1.SelectedObjectTypeChanged
        ' Rebuilding the actions grid reapplies the newly selected object type as its filter.
        Me.LoadActionsGrid()
    End Sub
End Class
