' Drives an editing form for one system user record, linking it to permission-group memberships,
' password handling, a login audit tab and fixed-user restrictions. InitialiseFormForDataRowCore
' runs the base initialisation first, so DataRow is set before the group grids, audit grid and
' password mask read it. Two grids show the groups the user belongs to and the groups they do not.
' The allocate/unallocate control moves groups between them by saving or deleting membership rows
' straight away, apart from the form's own save, and then reloads both grids. Validation and
' StoreChangesIfValid add fixed-user and lockout rules on top of the base save path.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXPermissionUserDetails

#Region " Properties"

    ''' <summary>
    ''' Read by SetupGroupsGrid: returning False adds an IsFixed = False filter, so fixed
    ''' memberships disappear from the user's group grid.
    ''' </summary>
    Protected Overridable ReadOnly Property ShowFixedGroupUserMemberships As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Cleared while base initialisation and grid setup run in InitialiseFormForDataRowCore, then
    ''' set to True once they finish.
    ''' </summary>
    Private m_AllowChangeEventsToFire As Boolean = False
    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        ' Binds the allocate/unallocate control to the available grid (source) and the user's
        ' group grid (target), whose selections AllocUnAlloc_AllocateUnallocate reads.
        AllocUnAlloc.SetAvailableAllocatedGrids(grdAvailabelGroups, grdUserGroups, True, True)
    End Sub

    Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)

        m_AllowChangeEventsToFire = False
        ' The base call must come first because SetupGroupsGrid, FillAvailableUserGrid and the
        ' later steps all read DataRow.
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        SetupGroupsGrid()
        FillAvailableUserGrid()
        m_AllowChangeEventsToFire = True

        btnUserSignatures.Visible = FENSALIXFeatures.IsMessageEmailEnabled
        btnChangePassword.Enabled = Me.ChangePasswordButtonIsEnabled
        btnChangePassword.Visible = Me.ChangePasswordButtonIsVisible

        ' Effective permissions and signatures both work from a stored user row, so they are only
        ' enabled when editing an existing record.
        btnShowPermissions.Enabled = (Me.FormDataMode = FormDataMode.EditRecord)
        btnUserSignatures.Enabled = (Me.FormDataMode = FormDataMode.EditRecord)

        ForceChangePasswordFENSALIXField.Visible = FENSALIXAuthenticationLibrary.ShowChangePasswordFacilities
        PasswordLabel.Visible = FENSALIXAuthenticationLibrary.ShowChangePasswordFacilities
        txtPassword.Visible = FENSALIXAuthenticationLibrary.ShowChangePasswordFacilities

        grdAvailabelGroups.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch

        SetupLoginAuditGrid()

        SetPasswordField()

        MakeFieldsReadonlyForFixedUser(DataRow.IsFixed.Value)
    End Sub

#Region "Fixed User"
    Protected Overridable Sub MakeFieldsReadonlyForFixedUser(FieldsReadOnly As Boolean)
        Me.UserNameFENSALIXField.IsReadOnlyOverride = FieldsReadOnly
        Me.ForceChangePasswordFENSALIXField.IsReadOnlyOverride = FieldsReadOnly
    End Sub

    ''' <summary>
    ''' The lockout check only applies when the original IsLockedOut value can be read and is False.
    ''' If reading it throws, which covers an added row with no original version or a null value
    ''' passed to CBool, or if it was already True, NewRecord is set and no rule is added. Example:
    ''' original False, current True gives a strict error; original True, current True gives none.
    ''' </summary>
    Protected Overridable Function ValidateFieldsForFixedUser() As FENSALIXBrokenRulesList
        Dim brl As New FENSALIXBrokenRulesList

        Dim NewRecord As Boolean = False

        Try
            If CBool(DataRow(DataRow.Table.IsLockedOutColumn, DataRowVersion.Original)) Then
                NewRecord = True
            End If

        Catch ex As Exception
            NewRecord = True
        End Try

        If NewRecord = False Then
            If DataRow.IsLockedOut Then
                brl.Add("You can not lock out a fixed account", EnforcementLevel.StrictEnforcement)
            End If
        End If

        Return brl

    End Function
#End Region

#Region " Login Audit "
    Protected Overridable ReadOnly Property ShouldShowLoginAuditTab As Boolean
        Get
            ' Hidden for unsaved records as well as when auditing is off.
            Return FENSALIXFeatures.LoginAuditMode <> LoginAuditMode.Off AndAlso Me.FormDataMode <> FormDataMode.NewRecord
        End Get
    End Property

    Protected Overridable Sub SetupLoginAuditGrid()
        If Me.ShouldShowLoginAuditTab Then
            Me.pagLoginAudit.TabVisible = True

            ' A blank or whitespace-only user name is replaced with placeholder text, so the audit
            ' grid is never initialised with an empty name.
            Dim strUsername As String = Trim(DataRow.UserName)
            If Len(strUsername) = 0 Then
                strUsername = "( not a known username )"
            End If

            FensalixLoginAuditGrid1.Initialise(strUsername)
        Else
            Me.pagLoginAudit.TabVisible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Never shows the real password, only six asterisks when one is stored. ValidateForm treats an
    ''' empty box as meaning no password, so both methods depend on this mask.
    ''' </summary>
    Private Sub SetPasswordField()
        If Len(DataRow.Password) > 0 Then
            txtPassword.Text = "******"
        Else
            txtPassword.Text = ""
        End If
    End Sub

    ''' <summary> Override this to disable the change password button under special circumstances such as disconnected mode</summary>
    Protected Overridable ReadOnly Property ChangePasswordButtonIsEnabled As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary> Override this to disable the change password button under special circumstances such as disconnected mode</summary>
    Protected Overridable ReadOnly Property ChangePasswordButtonIsVisible As Boolean
        Get
            Return FENSALIXAuthenticationLibrary.ShowChangePasswordFacilities
        End Get
    End Property


#Region "Show Effective Permissions "
    Protected Overridable Sub OnShowEffectivePermissionsClick()
        'If the form has got unsaved data on it then we MUST prompt them to save the current record
        If HasUserEditedData Then
            FENSALIXMessagePresentation.ShowMessage("You must save all other changes to the User Row " & _
                   "before showing effective permissions", _
                   "Unable to show permissions", Me, Me.btnShowPermissions)
            Return
        End If
        Dim drU_SystemUser_d As FENSALIX_SystemUserRow = DataRow

        Dim form As FENSALIXEffectiveUserPermissions = FENSALIXObjectFactory.CreateObject(Of FENSALIXEffectiveUserPermissions)(Me)
        form.Initialise(drU_SystemUser_d.UserName, False)

        FENSALIXFormOpener.OpenFormModal(form, Me)
    End Sub

    Private Sub btnShowPermissions_Click(sender As Object, e As EventArgs) Handles btnShowPermissions.Click
        OnShowEffectivePermissionsClick()
    End Sub
#End Region

#Region " Setup the grids"
    Protected Overridable Sub SetupGroupsGrid()
        ' Builds a view of membership rows filtered to this user's SystemUserID and sorted by
        ' group name. The user's group grid therefore lists exactly this user's memberships.
        Dim R_PermissionGroupUser As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)(Me)
        Dim v_PermissionGroupUser As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(R_PermissionGroupUser)
        v_PermissionGroupUser.Columns.AddAllColumns(False, False)
        v_PermissionGroupUser.Columns.EnsureColumnsAreSelected(True, False, R_PermissionGroupUser.PermissionGroupNameColumn)
        v_PermissionGroupUser.SortOrders.SetColumnSortOrder(SortDirection.Ascending, R_PermissionGroupUser.PermissionGroupNameColumn)

        v_PermissionGroupUser.Filters.SetColumnFilter(R_PermissionGroupUser.SystemUserIDColumn, DataRow.SystemUserID)

        If ShowFixedGroupUserMemberships = False Then
            v_PermissionGroupUser.Filters.SetColumnFilter(R_PermissionGroupUser.IsFixedColumn, False, FilterOperator.OperatorEquals)
        End If

        grdUserGroups.SetDataSource(R_PermissionGroupUser, v_PermissionGroupUser)
    End Sub

    ''' <summary>
    ''' Fills the grid of groups the user is not yet in. Columns and sort order are configured only
    ''' on the grid's first initialisation, but the user-specific filter is rebuilt on every call.
    ''' </summary>
    Private Sub FillAvailableUserGrid()
        Dim gridAvailableGroups As FENSALIXWinDataGrid = grdAvailabelGroups

        gridAvailableGroups.ClearGrid()

        Dim R_PermissionGroup As FENSALIX_Permission_GroupDataTable = gridAvailableGroups.GetTable(Of FENSALIX_Permission_GroupDataTable)()
        Dim dvPermissionGroup As FENSALIXDataViewDataSet = gridAvailableGroups.GetView(R_PermissionGroup)

        If gridAvailableGroups.GetHasBeenInitialised() = False Then
            dvPermissionGroup.Columns.AddPKColumns()

            dvPermissionGroup.Columns.EnsureColumnIsSelected(True, False, R_PermissionGroup.GroupNameColumn)

            dvPermissionGroup.SortOrders.SetColumnSortOrder(SortDirection.Ascending, R_PermissionGroup.GroupNameColumn)
        End If

        Dim R_PermissionGroupUser_Filter As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)(Me)
        Dim v_PermissionGroupUser_Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(R_PermissionGroupUser_Filter)
        v_PermissionGroupUser_Filter.Filters.SetColumnFilter(R_PermissionGroupUser_Filter.SystemUserIDColumn, DataRow.SystemUserID, FilterOperator.OperatorEquals)

        ' NOT EXISTS against a view of this user's memberships leaves only unjoined groups.
        ' Example: groups Admin and Sales, user in Admin, so only Sales is listed.
        dvPermissionGroup.Filters.AddLinkedFilter(v_PermissionGroupUser_Filter)._Operator = FilterOperator.OperatorNotExists
        gridAvailableGroups.SetDataSource(R_PermissionGroup, dvPermissionGroup)
    End Sub
#End Region

#Region "Grid Context Menu"
    ''' <summary>
    ''' True as soon as any selected membership has IsFixed = True. A null IsFixed counts as not
    ''' fixed, and an empty selection returns False.
    ''' </summary>
    Private Function SelectedGroupIsFixed() As Boolean
        Dim ExtraText As Boolean = False

        If grdUserGroups.SelectedRows.Length > 0 Then
            For Each selrow As FENSALIX_Permission_GroupUserRow In grdUserGroups.SelectedRows
                If selrow.IsFixed.HasValue Then
                    If selrow.IsFixed Then
                        ExtraText = True
                        Exit For
                    End If
                End If
            Next
        Else : Return False
        End If

        Return ExtraText

    End Function

    Protected Overridable Sub OnGridUserGroupsCommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs)

        'On deleting rows, check to see if the row is a Fixed Group UserGroup and we are allowed to delete fixed UserGroup
        If e.Command Is grdUserGroups.DeleteCommand AndAlso SelectedGroupIsFixed() Then
            Dim drU_SystemUser_d As FENSALIX_SystemUserRow = DataRow
            FENSALIXMessagePresentation.ShowMessage("Deleting one or more of the selected permission group is not allowed." & vbCrLf & " - The group is fixed for the user (" & drU_SystemUser_d.UserName & ").",
                "Could not Delete Group", Me, grdUserGroups.btnDelete, MessageIconType.InfoMessage)
            e.Cancel = True
        End If
    End Sub

    Private Sub grdUserGroups_CommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs)
        OnGridUserGroupsCommandExecuting(sender, e)
    End Sub
#End Region

    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        ' Any change to IsLockedOut, whether locking or unlocking, resets the failed-login
        ' counter. EndEdit commits that edit to the row before the base save runs.
        If FENSALIXDataSetLibrary.HasColumnValueChanged(DataRow, DataRow.Table.IsLockedOutColumn) Then
            DataRow.FailedLoginAttempts = 0
            DataRow.EndEdit()
        End If
        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function

    Private Sub btnUserSignatures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserSignatures.Click
        OnUserSignaturesClicked()
    End Sub

    Protected Overridable Sub OnUserSignaturesClicked()
        ' Edits are blocked while the user row has unsaved changes. When email messaging is off,
        ' the click does nothing.
        If HasUserEditedData() Then
            FENSALIXMessagePresentation.ShowMessage("You must save all other changes to the User Row " & _
                   "before editing the user signatures" _
                   , "Unable to edit user signatures", Me, btnUserSignatures)
        Else
            If FENSALIXFeatures.IsMessageEmailEnabled Then
                Dim Signature As FENSALIXUserSignatureForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXUserSignatureForm)(Me)
                ' The signature form gets a row in a copied data set rather than this form's
                ' DataRow, so its edits stay apart from the record shown here.
                Dim DuplicateRow As FENSALIXDataRow = FENSALIXDataSet.CreateDataSetCopyForOriginalRow(Me.DataRow, False, Nothing, Nothing)
                Signature.InitialiseFormForDataRowCore(DuplicateRow, False)
                FENSALIXFormOpener.OpenFormModal(Signature, Me)
            End If
        End If
    End Sub

    Private Sub btnChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click
        OnChangePasswordClicked()
    End Sub

    Protected Overridable Sub OnChangePasswordClicked()
        ' Unsaved edits only block this in EditRecord mode, so a new record can have a password
        ' set before its first save.
        If Me.FormDataMode = FormDataMode.EditRecord AndAlso Me.HasUserEditedData Then
            FENSALIXMessagePresentation.ShowMessage("You must save all other changes to the User Row " & _
                  "before changing the password", "Unable to change password", Me, btnChangePassword)
            Exit Sub
        End If

        Dim NewD_Password As String = ""
        ' The change-password form receives DataRow itself. When it reports a change, the mask is
        ' refreshed from DataRow.Password.
        Dim boolChanged As Boolean = FENSALIXChangePasswordForm.ShowChangePasswordForm(Me, Me.DataRow.UserName, NewD_Password, False, DataRow)
        If boolChanged Then
            SetPasswordField()
        End If
    End Sub

    Private Sub grdUserGroups_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs)
        Dim row As FENSALIX_Permission_GroupUserRow = TryCast(e.Row, FENSALIX_Permission_GroupUserRow)
        If row IsNot Nothing Then
            ' New membership rows added through the grid are tied to this user. SystemUserID is
            ' read through .Value, so it must already have a value.
            row.SystemUserID = DataRow.SystemUserID.Value
        End If
    End Sub

    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        Dim brl As FENSALIXBrokenRulesList = MyBase.ValidateForm()

        ' Adds a warning, not a strict error, for a blank password. This happens only when
        ' password facilities are shown and the feature flag is on, and it is judged from the
        ' masked text box.
        If FENSALIXAuthenticationLibrary.ShowChangePasswordFacilities Then
            If FENSALIXFeatures.EnableWarningWhenAdministratorSetsBlankPassword Then
                If Len(txtPassword.Text) = 0 Then
                    brl.Add("Password for user has not been entered", EnforcementLevel.WarningEnforcement)
                End If
            End If
        End If

        ' Fixed users get the extra lockout rule from ValidateFieldsForFixedUser.
        If DataRow.IsFixed Then
            brl.AddRange(ValidateFieldsForFixedUser)
        End If

        Return brl
    End Function


    ''' <summary>
    ''' Called after allocate/unallocate, which write straight to the database, so both grids must
    ''' reload to reflect the new memberships.
    ''' </summary>
    Private Sub RefreshGrid()
        grdUserGroups.SetDataAsNeedsReloading()
        grdAvailabelGroups.SetDataAsNeedsReloading()
    End Sub

    Private Sub AllocUnAlloc_AllocateUnallocate(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles AllocUnAlloc.AllocateUnallocate
        Dim table As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)()
        Dim row As FENSALIX_Permission_GroupUserRow = Nothing
        ' Allocate branch: one new membership row is built per selected group, copying the user's
        ' name fields onto it. All rows are saved in one call, then the group data cache is
        ' invalidated.
        If e.Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then
            For Each selectedRow As FENSALIXDataRow In grdAvailabelGroups.SelectedRows
                Dim NewRow As FENSALIX_Permission_GroupUserRow = table.NewRow
                NewRow.SystemUserID = DataRow.SystemUserID
                ' The group ID comes from the selected group row's primary key, which is expected
                ' to be a Guid.
                NewRow.PermissionGroupID = DirectCast(selectedRow.RowPrimaryKey, Guid)
                NewRow.PermissionGroupName = DirectCast(selectedRow, FENSALIX_Permission_GroupRow).GroupName
                NewRow.UserName = DataRow.UserName
                NewRow.UserSurname = DataRow.Surname
                NewRow.UserFirstNames = DataRow.FirstNames
                table.AddRow(NewRow)
            Next
            table.TableAdapter.Save(table)
            FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)(), True)
            RefreshGrid()
        Else
            Dim FixedPermissions As Boolean = False
            Dim UserGroupUserIDs As New Text.StringBuilder

            ' Unallocate branch: fixed memberships are skipped and noted, and every other selected
            ' row's ID is appended as {id}, comma-separated.
            For Each row In grdUserGroups.SelectedRows
                If row.IsFixed.HasValue Then
                    If row.IsFixed Then
                        FixedPermissions = True
                        Continue For
                    End If
                End If
                If UserGroupUserIDs.Length > 0 Then
                    UserGroupUserIDs.Append(",")
                End If

                UserGroupUserIDs.Append("{")
                UserGroupUserIDs.Append(row.PermissionGroupUserID)
                UserGroupUserIDs.Append("}")

            Next
            ' Nothing is loaded or deleted when every selected row was fixed or nothing was
            ' selected.
            If UserGroupUserIDs.Length > 0 Then
                Dim v_PermissionUserGroup As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
                ' Matches the listed IDs AND (IsFixed blank OR IsFixed = False), so fixed rows are
                ' excluded again on the database side, not only by the loop above.
                v_PermissionUserGroup.Filters.AddRow(LogicAndOr.And, table.PermissionGroupUserIDColumn, FilterOperator.OperatorInList, UserGroupUserIDs.ToString, False)
                v_PermissionUserGroup.Filters.StartBracketBlock()
                v_PermissionUserGroup.Filters.AddRow(LogicAndOr.And, table.IsFixedColumn, FilterOperator.OperatorIsBlank, Nothing, False)
                v_PermissionUserGroup.Filters.AddRow(LogicAndOr.Or, table.IsFixedColumn, FilterOperator.OperatorEquals, False, False)
                v_PermissionUserGroup.Filters.EndBracketBlock()
                v_PermissionUserGroup.Columns.AddDescriptionColumns()
                v_PermissionUserGroup.Columns.AddPKColumns()

                table.Load(v_PermissionUserGroup)
                ' Every row loaded through that filter is deleted, then saved in one call.
                ' Example: three selected rows with one fixed means two deletions plus the warning
                ' below.
                For Each row In table.Select()
                    row.Delete()
                Next
                table.Save()
                FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)(), True)
                RefreshGrid()
            End If
            ' The warning is shown even when the other selected rows were removed.
            If FixedPermissions Then
                FENSALIXMessagePresentation.ShowMessage("At least one of the selected users could not be removed from the group as they are fixed", "Could not remove at least one user", Me, AllocUnAlloc, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub
End Class
