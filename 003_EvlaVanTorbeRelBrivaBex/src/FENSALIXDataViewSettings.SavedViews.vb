' Drives the save, screen-context, sharing-permission and saved-view-list parts of the data view
' settings form. The radio button handlers ignore events until the form is created and is not
' initialising from its data row. They then call UpdateNewCurrentOptions, UpdateContext or
' UpdateDefaultView to enable or show fields, and these end by rebuilding the permission grids and
' refreshing the OK button. SaveDataView stores a copy of the form's data set, an optional hidden
' linked advanced data source, the permissions and the default-view choice inside one transaction
' scope. m_dstViewPermissions is recreated by SetupPermissionGrids and is then edited by the
' allocate handler and saved by SaveDataView.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXDataViewSettings
    Inherits FENSALIXDataViewSettingsInner

    ''' <summary>
    ''' Both save-mode buttons raise CheckedChanged on a switch, one unchecking and one checking, so
    ''' the Checked test makes the update run once, for the button just selected.
    ''' </summary>
    Private Sub optViewUpdateCurrent_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles optViewSaveNew.CheckedChanged,
                optViewSaveCurrent.CheckedChanged

        If Created AndAlso IsInitialisingFormForDataRow = False Then
            Dim clsRadioButtonGroup As FENSALIXRadioButton = TryCast(sender, FENSALIXRadioButton)
            If clsRadioButtonGroup IsNot Nothing Then
                If clsRadioButtonGroup.Checked Then
                    UpdateNewCurrentOptions()
                    Me.UpdateOKButton()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing Save New stores the current name and default flags in the
    ''' m_strPrevious/m_blnPrevious fields before changing anything; choosing Save Current writes
    ''' those stored values back, so switching New then Current returns the row to what it held
    ''' before Save New was picked.
    ''' </summary>
    Protected Overridable Sub UpdateNewCurrentOptions()

        If Me.optViewSaveNew.Checked Then
            m_strPreviousDataViewName = Me.DataRow.DataViewName
            m_blnPreviousIsMyDefaultView = Me.DataRow.IsMyDefaultView
            m_blnPreviousIsSharedDefaultView = Me.DataRow.IsSharedDefaultView

            ' Both the data row and its bound field are cleared together so they stay in step and
            ' the user has to enter a name for the new view.
            If m_AllowSavingViews Then
                Me.DataRow.DataViewName = ""
                DataViewNameFENSALIXField.Value = ""
            End If

            Me.optViewSettingsSomeoneElse.Text = "Save View to another User"
            Me.FensalixTooltipViewSettingsSomeoneElse.Tooltip = _
                "Select User to copy this view too when saved. "
            ' A view that is already saved stays in place when copied, so the tooltip warns of two
            ' views; an unsaved one is only created for the other user.
            If Me.DataRow.IsSavedView Then
                FensalixTooltipViewSettingsSomeoneElse.Tooltip &= vbCrLf & _
                    "NOTE: There will then be 2 separate views and yours will stay as it was before."
            Else
                FensalixTooltipViewSettingsSomeoneElse.Tooltip &= vbCrLf & _
                    "NOTE: This saved view will then not be available to you."
            End If
        Else
            Me.DataRow.DataViewName = m_strPreviousDataViewName
            Me.DataRow.IsMyDefaultView = m_blnPreviousIsMyDefaultView
            Me.DataRow.IsSharedDefaultView = m_blnPreviousIsSharedDefaultView
            Me.optViewSettingsSomeoneElse.Text = "Move View to another User"
            Me.FensalixTooltipViewSettingsSomeoneElse.Tooltip = _
                "Select User to move this view too when saved. " & vbCrLf & _
                "NOTE: This view will no longer be available to you."
        End If
        ' This permission note is appended in both branches, after either tooltip text has been
        ' set.
        FensalixTooltipViewSettingsSomeoneElse.Tooltip &= vbCrLf & _
                    "NOTE: Users need the ""SharedSavedViews, Add"" permission to be able to Move/Copy a view to another user."

        ' Recomputes default-view and user fields, rebuilds the permission grids and refreshes the
        ' OK button for the new save mode.
        Me.UpdateDefaultView()
    End Sub

    ''' <summary>
    ''' Returns the saved view's DataViewID, or Nothing when any broken rule was collected. All
    ''' changes are made on a copy of DataSet, so the form's own rows are not altered by the save
    ''' preparation.
    ''' </summary>
    Protected Overridable Function SaveDataView() As Guid?
        Dim cmdOK As FENSALIXCommandButton = Me.DetailsToolbar.OKButton
        Dim strCaption As String = Me.GetDataCaption
        Dim rowToSave As FENSALIX_DataViewRow = Nothing

        Dim dstDataViewToSave As FENSALIXDataViewDataSet
        dstDataViewToSave = Me.DataSet.Copy

        dstDataViewToSave.CorrectColumnData()
        ' GetValueOrDefault turns a missing DataViewID into Guid.Empty for the lookup.
        rowToSave = dstDataViewToSave.View.FindByDataViewID(Me.DataRow.DataViewID.GetValueOrDefault)

        ' A new Guid makes the copied row store as a separate record; the True/False passed to
        ' MakeReadyToSave matches the new or existing case.
        If Me.optViewSaveNew.Checked Then
            rowToSave.DataViewID = Guid.NewGuid
            dstDataViewToSave.MakeReadyToSave(rowToSave, True)
        Else
            dstDataViewToSave.MakeReadyToSave(rowToSave, False)
        End If

        Dim dstAdvancedDataSource As FENSALIXDataViewDataSet = Nothing
        ' When an advanced data source is being edited, it is copied using the main view name plus
        ' "_" (a view "Sales" passes "Sales_"), given a fresh ID, linked to the main row, given
        ' the same owner and fixed flag, and hidden from the picker.
        If Me.EditableCopyOfViewAdvancedDataSource IsNot Nothing Then

            dstAdvancedDataSource = Me.EditableCopyOfViewAdvancedDataSource.Copy(dstDataViewToSave.GetMainDataViewRow.DataViewName & "_", True, False, False, False, False)
            With dstAdvancedDataSource.GetMainDataViewRow
                .DataViewID = Guid.NewGuid
                ' The link is set on the main row before StoreChanges so the stored main view
                ' refers to the linked data source row.
                rowToSave.LinkedDataSourceDataViewID = .DataViewID
                .UserName = rowToSave.UserName
                .SystemUserID = rowToSave.SystemUserID
                .IsFixed = rowToSave.IsFixed
                .IsAvailableInViewPicker = False
                .IsVisible = False
            End With
            dstAdvancedDataSource.MakeReadyToSave(dstAdvancedDataSource.GetMainDataViewRow, True)
        End If

        Dim clsBrokenRules As New FENSALIXBrokenRulesList
        Try
            ' Every store below runs inside this scope, and Complete is reached only when none of
            ' them throws.
            Using clsTransactionScope As New FENSALIXTransactionScope
                dstDataViewToSave.StoreChanges()

                If dstAdvancedDataSource IsNot Nothing Then
                    dstAdvancedDataSource.StoreChanges()
                End If

                ' if the view is either a private view, or one that doesn't allow shared views, then dont bother trying to save the permissions for the view.

                If Me.DataRow.IsSharedView AndAlso Not Me.DataRow.IsFixed Then
                    ' Permission rows are prepared against the copied data set, so they use the ID
                    ' that rowToSave now carries, including a new one for Save New.
                    m_dstViewPermissions.UpdateViewPermissionsReadyForSave(dstDataViewToSave)
                    If optViewSaveNew.Checked Then
                        'when saving a view as a new view, change all pkeys of the save permissions dataset as the original data row will still only have a single permission allocated to it.
                        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(m_dstViewPermissions)
                        ' Marking the rows as added makes Save insert them as new records for the
                        ' new view instead of updating those of the original view.
                        FENSALIXDataSetLibrary.MarkRowsAsAdded(m_dstViewPermissions.ObjectAction)
                        FENSALIXDataSetLibrary.MarkRowsAsAdded(m_dstViewPermissions.GroupObjectAction)
                    End If
                    m_dstViewPermissions.Save()
                Else
                    ' Private or fixed views keep no permission rows, so any stored for this view
                    ' are deleted.
                    m_dstViewPermissions.DeleteViewPemissions(dstDataViewToSave)
                End If

                ' A view moved or copied to another user does not change the current user's
                ' default view.
                If Not optViewSettingsSomeoneElse.Checked Then
                    ' if we are coping or saving this view for ourselves then update the default view as required.
                    FENSALIX_DataView_DefaultViewDataTable.UpdateDefaultViewFromViewRow(rowToSave, True)
                End If

                clsTransactionScope.Complete()
            End Using
        Catch ex As FENSALIXDataValidationException
            clsBrokenRules.AppendRules(ex.Rules)
        Catch ex As FENSALIXBusinessException
            clsBrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        Catch ex As Exception
            Throw
        End Try

        If Not FENSALIXBrokenRulesList.GetRulesAreAllValid(clsBrokenRules) Then
            ' The OK button is passed along with the message so the validation message is tied to
            ' the button that started the save.
            FENSALIXMessagePresentation.ShowValidationMessage(clsBrokenRules, strCaption, Nothing, cmdOK)
        End If

        ' Only a fully valid save with a located row reaches here; the picker is reloaded first so
        ' the new or renamed view can be found in its list.
        If FENSALIXBrokenRulesList.GetRulesAreAllValid(clsBrokenRules) AndAlso rowToSave IsNot Nothing Then

            ' We need to make sure that the Picker is up to date before attempting to close the window. 
            ReloadViewPickerListIfNecessary()

            If ViewPicker IsNot Nothing Then
                ' Selecting and applying by ID and name makes the saved view the active one in the
                ' picker.
                ViewPicker.SelectViewInList(rowToSave.DataViewID, rowToSave.DataViewName)
                ViewPicker.ApplySelectedView()
            End If

            Return rowToSave.DataViewID
        End If

        ' Nothing tells the caller that the save failed validation or no row was found.
        Return Nothing

    End Function

    Private Sub IsAvailableInViewPickerFENSALIXField_ValueChanged(sender As Object, e As EventArgs) _
        Handles IsAvailableInViewPickerFENSALIXField.ValueChanged

        ' Whether the view is in the picker decides whether the context options can be used at
        ' all.
        UpdateContext()
    End Sub

    ''' <summary>
    ''' Same guards as the save-mode handler: only reacts to user changes, and only for the button
    ''' becoming checked.
    ''' </summary>
    Private Sub optContextX_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles optContextAllScreens.CheckedChanged,
                optContextCurrentScreenOnly.CheckedChanged

        If Me.Created AndAlso IsInitialisingFormForDataRow = False Then
            Dim clsRadioButtonGroup As FENSALIXRadioButton = TryCast(sender, FENSALIXRadioButton)
            If clsRadioButtonGroup IsNot Nothing Then
                If clsRadioButtonGroup.Checked Then
                    UpdateContext()
                    ' UpdateContext may have just enabled the context field, so it is reset to the
                    ' form's own context name.
                    If clsRadioButtonGroup Is optContextCurrentScreenOnly Then
                        'if user has clicked back on the current screen option, then update the context to be the right one.
                        Me.ViewContextFensalixField.Value = Me.m_ContextName
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The flags are crossed: All Screens is enabled by the SaveForCurrentScreen bit and Current
    ''' Screen Only by the SaveForAllScreens bit. The And test is true whenever that bit is set,
    ''' whatever other bits hold; with only SaveForAllScreens set, All Screens is disabled and
    ''' Current Screen Only is enabled.
    ''' </summary>
    Protected Overridable Sub UpdateContext()

        Dim blnEnableChangeAllScreensContext As Boolean = (Me.DataViewSaveOptions And DataViewSaveOptions.SaveForCurrentScreen) = DataViewSaveOptions.SaveForCurrentScreen
        Dim blnEnableChangeCurrentScreenContext As Boolean = (Me.DataViewSaveOptions And DataViewSaveOptions.SaveForAllScreens) = DataViewSaveOptions.SaveForAllScreens

        'check to see if context can be changed on the screen where the view was loaded from
        If FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.IsAvailableInViewPickerFENSALIXField.Value).GetValueOrDefault Then
            Me.optContextAllScreens.Enabled = blnEnableChangeAllScreensContext
            Me.optContextCurrentScreenOnly.Enabled = blnEnableChangeCurrentScreenContext

            ' The context field is editable and required only when Current Screen Only is chosen
            ' and that option is allowed.
            Me.ViewContextFensalixField.Enabled = If(Me.optContextCurrentScreenOnly.Checked, blnEnableChangeCurrentScreenContext, False)
            Me.ViewContextFensalixField.IsRequiredFieldOverride = If(Me.optContextCurrentScreenOnly.Checked, blnEnableChangeCurrentScreenContext, False)
        Else
            Me.optContextAllScreens.Enabled = False
            Me.optContextCurrentScreenOnly.Enabled = False
            Me.ViewContextFensalixField.Enabled = False
            Me.ViewContextFensalixField.IsRequiredFieldOverride = False
        End If

        ' The required icon follows the required override just set, so it is hidden whenever the
        ' field is disabled.
        Me.ViewContextFensalixFieldRequiredFieldIcon.Visible = Me.ViewContextFensalixField.IsRequiredFieldOverride
    End Sub

    ''' <summary>
    ''' Handles the ownership options; UpdateDefaultView runs first so the field states and
    ''' permission grids match the new choice.
    ''' </summary>
    Private Sub optViewSettingsX_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles optSystemView.CheckedChanged,
                optViewSettingsMy.CheckedChanged,
                optViewSettingsShared.CheckedChanged,
                optViewSettingsSomeoneElse.CheckedChanged

        If Me.Created AndAlso IsInitialisingFormForDataRow = False Then

            Dim clsRadioButtonGroup As FENSALIXRadioButton = TryCast(sender, FENSALIXRadioButton)
            If clsRadioButtonGroup IsNot Nothing Then
                If clsRadioButtonGroup.Checked Then
                    UpdateDefaultView()
                    ' On switching to Shared, the All Users group is allocated automatically, but
                    ' only when that group and the view's action row exist and no group is
                    ' allocated yet, which stops a second switch from adding it twice.
                    If Me.optViewSettingsShared.Checked Then
                        Dim rowViewPermissionObjectAction As FENSALIX_Permission_ObjectActionRow
                        rowViewPermissionObjectAction = Me.m_dstViewPermissions.ObjectAction.Select.FirstOrDefault

                        Dim rowPermissionAll As FENSALIX_Permission_GroupRow
                        rowPermissionAll = FENSALIX_Permission_GroupDataTable.GetAllUsersGroup
                        If rowPermissionAll IsNot Nothing AndAlso
                            rowViewPermissionObjectAction IsNot Nothing AndAlso
                            Me.m_dstViewPermissions.GroupObjectAction.Select.Count = 0 _
                            Then
                            Me.m_dstViewPermissions.GroupObjectAction.AddRow(rowPermissionAll, rowViewPermissionObjectAction)
                            ' Refreshes the available list so the newly allocated group drops out
                            ' of it.
                            SetupPermissionGrids_Available()
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Shared default is offered only for a shared view kept by the current user, and My default
    ''' only when the view is not going to someone else; both also need m_blnAllowToUseDefaultView.
    ''' The user name field is editable, shown and required only when Someone Else is chosen.
    ''' </summary>
    Protected Friend Sub UpdateDefaultView()

        Me.IsSharedDefaultViewFensalixField.Enabled = m_blnAllowToUseDefaultView AndAlso
            Me.optViewSettingsShared.Checked AndAlso
            Not Me.optViewSettingsSomeoneElse.Checked

        Me.IsSharedDefaultViewFensalixField.Visible = m_blnAllowToUseDefaultView AndAlso
            Me.optViewSettingsShared.Checked AndAlso
            Not Me.optViewSettingsSomeoneElse.Checked

        Me.IsMyDefaultViewFensalixField.Enabled = m_blnAllowToUseDefaultView AndAlso
            Not Me.optViewSettingsSomeoneElse.Checked

        Me.IsMyDefaultViewFensalixField.Visible = m_blnAllowToUseDefaultView AndAlso
            Not Me.optViewSettingsSomeoneElse.Checked

        Me.grpDefaultView.Visible = m_blnAllowToUseDefaultView

        UserNameFensalixField.Enabled = Me.optViewSettingsSomeoneElse.Checked

        If optViewSettingsSomeoneElse.Checked Then
            UserNameFensalixField.IsVisibleOverride = AutoBoolean.TrueValue
        Else
            UserNameFensalixField.IsVisibleOverride = AutoBoolean.FalseValue
        End If

        UserNameFensalixField.IsRequiredFieldOverride = Me.optViewSettingsSomeoneElse.Checked

        ' Rebuilding the grids reloads permissions from DataSet, so it must run before anything
        ' that adds rows to m_dstViewPermissions, as the ownership handler does.
        Me.SetupPermissionGrids()
        Me.UpdateOKButton()

    End Sub

#Region " SharedView Permissions "

    Protected Overridable Sub SetupPermissionGrids()

        ' A fresh permission dataset is created on every call, so each call starts from the
        ' permissions loaded for the current DataSet.
        m_dstViewPermissions = FENSALIXObjectFactory.CreateObject(Of TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet)()
        m_dstViewPermissions.LoadForView(DataSet)

        AllocateUnallocatePermissions.Enabled = Me.optViewSettingsShared.Checked
        ' Pairs the available and allocated grids so the allocate control moves rows between them.
        AllocateUnallocatePermissions.SetAvailableAllocatedGrids(Me.grdAvailablePermissions, Me.grdViewPermissions, True, True)

        grdViewPermissions.Enabled = Me.optViewSettingsShared.Checked
        grdAvailablePermissions.Enabled = Me.optViewSettingsShared.Checked

        If Me.optViewSettingsShared.Checked Then
            Me.lblPermissionsGroupsAllocated.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
            Me.lblPermissionGroups.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        Else
            Me.lblPermissionsGroupsAllocated.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
            Me.lblPermissionGroups.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If

        ' Both grids are filled only for shared views; otherwise the whole permission panel is
        ' hidden.
        If Me.optViewSettingsShared.Checked Then
            Me.PermissionsTableLayoutPanel.Visible = True
            SetupPermissionGrids_ViewPermissions()
            SetupPermissionGrids_Available()
        Else
            Me.PermissionsTableLayoutPanel.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Shows the groups allocated to this view, taken from GroupObjectAction and filtered to the
    ''' view's first ObjectAction row.
    ''' </summary>
    Protected Overridable Sub SetupPermissionGrids_ViewPermissions()

        With Me.grdViewPermissions
            Dim clsPermissionGroups As FENSALIX_Permission_GroupObjectActionDataTable = m_dstViewPermissions.GroupObjectAction
            Dim dvwPermissionGroup As FENSALIXDataViewDataSet = .GetView(clsPermissionGroups)

            ' Only set up default settings if not already done so. default settings may have been set by a class the inherits this class.
            If Not .GetHasBeenInitialised Then
                ' Group name is made the selected column and the ascending sort, only for a grid
                ' not yet initialised.
                dvwPermissionGroup.Columns.EnsureColumnsAreSelected(
                    True, False, clsPermissionGroups.GroupNameColumn)
                dvwPermissionGroup.SortOrders.SetColumnSortOrder(SortDirection.Ascending, clsPermissionGroups.GroupNameColumn)
            End If

            Dim rowViewPermissionObjectAction As FENSALIX_Permission_ObjectActionRow
            rowViewPermissionObjectAction = Me.m_dstViewPermissions.ObjectAction.Select.FirstOrDefault

            If Not Me.optViewSettingsShared.Checked OrElse rowViewPermissionObjectAction Is Nothing Then
                ' if this is not being shared, or there is no permissions for this view the don't allow any assigned permissions to the view
                clsPermissionGroups.Clear()
                ' The emptied table is flagged as already loaded, so it is shown empty as it
                ' stands.
                clsPermissionGroups.HasLoadedData = True
            End If

            ' Filtering on the view's action ID keeps rows for any other action out of the
            ' allocated grid.
            If rowViewPermissionObjectAction IsNot Nothing Then
                dvwPermissionGroup.Filters.SetColumnFilter(clsPermissionGroups.PermissionObjectActionIDColumn,
                                                           rowViewPermissionObjectAction.PermissionObjectActionID)
            End If

            .SetDataSource(clsPermissionGroups, dvwPermissionGroup)
        End With

    End Sub

    Private Sub grdViewPermissions_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdViewPermissions.CreateDetailsForm
        Dim frmPermissionGroupDetails As FENSALIXPermissionGroupDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDetails)(Me)

        frmPermissionGroupDetails.MakeReadOnly = True
        frmPermissionGroupDetails.tabDetails.SelectedTab = frmPermissionGroupDetails.pagUsers
        e.DetailsForm = frmPermissionGroupDetails

    End Sub

    ''' <summary>
    ''' Lists every permission group not yet allocated, by filtering group names against those in
    ''' GroupObjectAction; with "Managers" allocated, the available grid leaves out "Managers".
    ''' </summary>
    Protected Overridable Sub SetupPermissionGrids_Available()

        With Me.grdAvailablePermissions
            Dim clsPermissionGroups As FENSALIX_Permission_GroupDataTable
            clsPermissionGroups = .GetTable(Of FENSALIX_Permission_GroupDataTable)()
            Dim dvwPermissionGroup As FENSALIXDataViewDataSet = .GetView(clsPermissionGroups)

            ' Only set up default settings if not already done so. default settings may have been set by a class the inherits this class.
            If Not .GetHasBeenInitialised Then
                dvwPermissionGroup.Columns.EnsureColumnsAreSelected(
                    True, False, clsPermissionGroups.GroupNameColumn)
                dvwPermissionGroup.Columns.EnsureColumnsAreSelected(
                    False, False, clsPermissionGroups.IsFixedColumn)
                dvwPermissionGroup.SortOrders.SetColumnSortOrder(SortDirection.Ascending, clsPermissionGroups.GroupNameColumn)
            End If

            ' For a non-shared view the table is emptied and reloading is switched off so it stays
            ' empty; a shared view turns reloading back on.
            If Not Me.optViewSettingsShared.Checked Then
                clsPermissionGroups.Clear()
                clsPermissionGroups.HasLoadedData = True
                clsPermissionGroups.AllowReloadData = False
            Else
                clsPermissionGroups.AllowReloadData = True
            End If

            Dim strGroups As String = ""
            Dim clsGroupObjectActionDataTable As TorbeRel.VallaDor.CCC_Permission_GroupObjectActionDataTable
            clsGroupObjectActionDataTable = m_dstViewPermissions.GroupObjectAction
            If clsGroupObjectActionDataTable IsNot Nothing Then
                ' The allocated group names are gathered into the list used by the not-in-list
                ' filter below.
                strGroups = FENSALIXDataSetLibrary.GetListFromColumn(clsGroupObjectActionDataTable.GroupNameColumn,
                                                                                False, False)
            End If
            dvwPermissionGroup.Filters.SetOrRemoveColumnFilter(clsPermissionGroups.GroupNameColumn, strGroups, FilterOperator.OperatorNotInList)
            .SetDataSource(clsPermissionGroups, dvwPermissionGroup)
        End With

    End Sub

    ''' <summary>
    ''' Allocating adds a GroupObjectAction row for each selected available group against the view's
    ''' first action row; unallocating deletes the selected allocated rows. Both grids are then
    ''' rebuilt, available first, so the name filter reflects the changed allocations.
    ''' </summary>
    Private Sub AllocateUnallocatePermissions_AllocateUnallocate(ByVal sender As Object, ByVal e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) _
        Handles AllocateUnallocatePermissions.AllocateUnallocate

        If e.Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then
            'add the row to the group view list.
            Dim rowView As FENSALIX_Permission_ObjectActionRow
            rowView = Me.m_dstViewPermissions.ObjectAction.Select.FirstOrDefault
            For Each rowGroup As TorbeRel.VallaDor.FENSALIX_Permission_GroupRow In grdAvailablePermissions.SelectedRows
                m_dstViewPermissions.GroupObjectAction.AddRow(rowGroup, rowView)
            Next
        Else
            'remove the alloated row(s), don't worry about the available ones which may already exist.
            For Each row As FENSALIX_Permission_GroupObjectActionRow In grdViewPermissions.SelectedRows
                row.Delete()
            Next
        End If


        SetupPermissionGrids_Available()
        SetupPermissionGrids_ViewPermissions()
    End Sub

#End Region


#Region " Saved Views "

    ''' <summary>
    ''' Sets up the saved-views grid only when loading views is allowed; the user combo is prepared
    ''' before the list is loaded, and the default views list is set up last.
    ''' </summary>
    Protected Friend Overridable Sub SetupSavedViewsTab()

        'GRID View
        If m_AllowLoadingViews Then

            'don't allow adding views from this grid. Must first be added as a current view.
            Me.grdSavedViews.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSettingsDeleteCommand)(Me)
            ' The details command gets the same default-view permission as the form so it offers
            ' the same default options.
            Dim cmdViewDetails As FENSALIXViewSettingsDetailsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSettingsDetailsCommand)(Me)
            cmdViewDetails.AllowToUseDefaultView = m_blnAllowToUseDefaultView

            Me.grdSavedViews.ViewDetailsCommand = cmdViewDetails

            Me.SetupViewsTab_UserCombo()
            RefreshSavedViewList()
            Me.SetupSavedDefaultViewsList()
        End If         ' if loading views allowed

    End Sub

    ''' <summary>
    ''' Rebuilds the saved-views grid from a new table each call, filtered by context when the
    ''' checkbox is ticked, and optionally selects a given view afterwards. m_blnIsReloadingList
    ''' stays True for the whole rebuild.
    ''' </summary>
    Public Overridable Sub RefreshSavedViewList(Optional ByVal SelectDataViewID As Guid? = Nothing)
        If m_AllowLoadingViews Then

            m_blnIsReloadingList = True

            Dim dtlSavedViews As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)
            dtlSavedViews.AddDefaultViewDescriptionToDataViewName = m_blnAllowToUseDefaultView

            Dim dvwSavedViews As FENSALIXDataViewDataSet
            Dim strContext As String = ""
            If Me.chkFilterForCurrentContextOnlySavedViews.Checked Then
                strContext = m_ContextName
            End If

            ' Both settings start off here; only the shared-list branch below turns them on.
            dtlSavedViews.ExtraRowsAddedAfterLoad = 0
            dtlSavedViews.AddSystemViewToList = False

            ' The two CreateDataViewForViewList calls differ only in the last three flags: True,
            ' False, False for the My list and False, True, False otherwise.
            If Me.optViewSettingsMyList.Checked Then
                dvwSavedViews = dtlSavedViews.CreateDataViewForViewList(Me.DataRow.DataSourceID,
                                                                       Me.DataRow.ReportID,
                                                                       strContext,
                                                                       True, m_blnAllowToUseDefaultView,
                                                                       m_AllowColumnSelection,
                                                                       m_AllowFiltering,
                                                                       m_AllowCriteria,
                                                                       m_AllowSorting,
                                                                       m_AllowConditionalFormatting,
                                                                       (Len(m_ContextName) > 0), True, False, False)
            Else
                dvwSavedViews = dtlSavedViews.CreateDataViewForViewList(Me.DataRow.DataSourceID,
                                                                       Me.DataRow.ReportID,
                                                                       strContext,
                                                                       True, m_blnAllowToUseDefaultView,
                                                                       m_AllowColumnSelection,
                                                                       m_AllowFiltering,
                                                                       m_AllowCriteria,
                                                                       m_AllowSorting,
                                                                       m_AllowConditionalFormatting,
                                                                       (Len(m_ContextName) > 0), False, True, False)
                ' The system view is added as one extra row, with ExtraRowsAddedAfterLoad set to
                ' that count of 1, only in the shared list, outside reports and when default views
                ' are allowed.
                If Not Me.IsForReport AndAlso m_blnAllowToUseDefaultView Then
                    ' if not for a report, then add the default view to the view list.
                    dtlSavedViews.ExtraRowsAddedAfterLoad = 1
                    dtlSavedViews.AddSystemViewToList = True
                End If
            End If

            ' The name column is made 300 wide; the info column is shown as a 30 wide indicator
            ' icon.
            dvwSavedViews.Columns.EnsureColumnIsSelected(True, False, dtlSavedViews.DataViewNameColumn).ColumnWidth = 300
            With dvwSavedViews.Columns.EnsureColumnIsSelected(True, False, dtlSavedViews.DataViewInfoColumn)
                .UseIndicatorIcon = True
                .ColumnWidth = 30
            End With

            Me.grdSavedViews.SetDataSource(dtlSavedViews, dvwSavedViews)

            If SelectDataViewID.HasValue Then
                ' Waiting for the load first lets FindRow search rows that are already in the
                ' grid.
                grdSavedViews.WaitForDataToLoad()
                grdSavedViews.FindRow(SelectDataViewID.Value, True, True)
            End If

            m_blnIsReloadingList = False
        End If
    End Sub

    Private Sub chkFilterForCurrentContextOnlySavedViews_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles chkFilterForCurrentContextOnlySavedViews.CheckedChanged
        ' Skipped until setup has run, so setting the checkbox during setup does not reload the
        ' list.
        If m_HasBeenSetup Then
            RefreshSavedViewList()
        End If
    End Sub

#End Region

End Class
