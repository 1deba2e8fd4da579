' Drives the sort-order grid, the conditional-formatting panel and the save-or-apply logic of a
' data view settings form. The allocate, unallocate, up/down and double-click handlers edit
' DataSet.SortOrders, and each one that adds or removes rows calls SetupSortOrder again to rebind
' both grids. The OK command is always cancelled and handled here: it either applies the selected
' view, or runs ValidateForm and then saves to the database or merges the edits back into the
' original data set through WriteViewDefinition. SavesChangesToDatabase chooses between those two
' paths and also sets the OK button's text, while GetCanSave sets whether the button is enabled.
' SetupViewSettingDetails_Read turns DataRow's owner, fixed and context fields into radio-button
' states, and SetupViewSettingDetails_Write, called first in ValidateForm, writes them back.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXDataViewSettings
    Inherits CCCDataViewSettingsInner

    ''' <summary>
    ''' Does nothing unless sorting is allowed. Otherwise it rebuilds the sort grid and the
    ''' available-columns picker from the current SortOrders table, which is why handlers that add
    ''' or remove sort rows call it afterwards instead of refreshing the grids themselves.
    ''' </summary>
    Protected Overridable Sub SetupSortOrder()
        If m_AllowSorting = True Then
            Dim SortOrderdt = DataSet.SortOrders
            Dim dst = grdSortOrder.GetView(SortOrderdt)
            ''ensure that IsSelected is indeed true because the GetView function will only return the definition of the 
            ''dataview that differs from the definitions in the DataSet.                       
            dst.Columns.EnsureColumnIsSelected(True, False, SortOrderdt.DataSourceColumnNameColumn).Caption = "Column"
            dst.Columns.EnsureColumnIsSelected(True, True, SortOrderdt.SortDirectionColumn)
            ''and show just the expression order, expression and def columns in a specific order, users will be allowed to remove them
            dst.Filters.SetColumnFilter(SortOrderdt.IsUserEditableColumn, True)
            ' Only rows whose DataViewID matches the main view row are shown, so sort rows for any
            ' other view held in the same table stay in the data but out of the grid.
            dst.Filters.SetColumnFilter(SortOrderdt.DataViewIDColumn, DataSet.GetMainDataViewRow().DataViewID)
            ' Ordering by ExpressionOrder makes the grid's row order match the sort priority,
            ' which is the same column the up/down handler rewrites when moving rows.
            dst.SortOrders.SetColumnSortOrder(SortDirection.Ascending, SortOrderdt.ExpressionOrderColumn)
            ' Captions are filled in before SetDataSource so the bound grid shows them from the
            ' start.
            DataSet.SortOrders.FillInSortOrderCaptions()
            grdSortOrder.SetDataSource(SortOrderdt, dst)

            ' Gathers the DataSourceColumnName of every user-editable sort row and passes it to
            ' the picker as the allocated list, so the picker can tell which columns are already
            ' in the sort.
            Dim ListOfAllocatedColumns = CCCDataSetLibrary.GetListOfValuesFromColumnAndRows(Of String)(DataSet.SortOrders.DataSourceColumnNameColumn, DataSet.SortOrders.SelectOrderedUserEditable().ToArray)
            'can now link to more tables via childview
            GridSortOrderAvailableColumns.Initialise(DataSet.GetAvailableColumnList(), ListOfAllocatedColumns, True, GridSortOrderAvailableColumns.ChooseByCategory, GetAllowLinkedDataSourceColumns, DataSet)
            GridSortOrderAvailableColumns.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Supplies a custom editor only when the edited column is SortDirection. For any other column,
    ''' e.EditableColumnCustomEditor is left unset and the grid's own editor applies. The cast to
    ''' baseCCC_DataView_SortOrderExpressionDataTable exposes SortDirectionColumn, whose
    ''' DataSourceColumnInfo sets up the editor.
    ''' </summary>
    Private Sub grdSortOrder_CreateGridColumnCustomEditor(sender As Object, e As CCCCreateGridColumnCustomEditorEventArgs) Handles grdSortOrder.CreateGridColumnCustomEditor
        If e.EditableColumnName = CType(DataSet.SortOrders, baseCCC_DataView_SortOrderExpressionDataTable).SortDirectionColumn.ColumnName Then
            Dim cbo As New CCCGridColumnCustomEditor
            cbo.Initialise(e.Grid, CType(DataSet.SortOrders, baseCCC_DataView_SortOrderExpressionDataTable).SortDirectionColumn.DataSourceColumnInfo, Nothing)
            e.EditableColumnCustomEditor = cbo
        End If
    End Sub

    ''' <summary>
    ''' The form is marked edited even when no move happens. With zero or one record there is
    ''' nothing to reorder, so the move is skipped. Otherwise the selected rows shift in
    ''' e.Direction, using ExpressionOrder as the order key.
    ''' </summary>
    Private Sub SortOrderUpDown_UpDown(sender As Object, e As CCCUpDown.FENSALIXUpDownEventArgs) Handles SortOrderUpDown.UpDown
        SetAsEdited()
        'save the grid colum info automatically as being customised
        If grdSortOrder.RecordCount > 1 Then
            CCCJanusGridExLibrary.MoveOrderedSelectedRows(grdSortOrder.DataGrid, "ExpressionOrder", e.Direction)
        End If
    End Sub

    ''' <summary>
    ''' Allocating adds one sort row for each selected available column, and any other direction
    ''' removes the selected sort rows. Both branches rebuild the grids through SetupSortOrder and
    ''' then put the cursor back near the earlier position, because rebinding loses it.
    ''' </summary>
    Private Sub ctlAllocSort_AllocateUnallocate(sender As Object, e As CCCAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles ctlAllocSort.AllocateUnallocate
        SetAsEdited()
        If e.Direction = CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then
            ' The picker's current row is captured before the rebind. For example, if row 5 was
            ' current, MoveToNearestRow(5) afterwards returns to row 5, or to the closest row if
            ' fewer remain.
            Dim i As Integer = GridSortOrderAvailableColumns.grdSearch.DataGrid.Row
            Dim countRejectedDueToPermission = 0
            For Each _drSourceColumn As CCCDataRow In GridSortOrderAvailableColumns.grdSearch.SelectedRows
                ' The cast goes through Object because CCCDataRow is not statically tied to
                ' ICCCAvailableColumn. CType throws InvalidCastException at run time if a selected
                ' row does not implement it.
                Dim _SourceColumn As ICCCAvailableColumn = CType(CObj(_drSourceColumn), ICCCAvailableColumn)
                If CanAllocateColumn(_SourceColumn) Then
                    ' New rows default to Ascending and are flagged user-editable. Without the
                    ' flag, the IsUserEditable filter in SetupSortOrder would hide them from the
                    ' grid and leave them out of the allocated list.
                    Dim NewRow As CCC_DataView_SortOrderExpressionRow = DataSet.SortOrders.NewRow(SortDirection.Ascending, _SourceColumn.ColumnName)
                    NewRow.IsUserEditable = True
                    DataSet.SortOrders.AddRow(NewRow)
                Else
                    ' Denied columns are counted rather than reported one at a time, so one
                    ' message covers the whole selection. For example, three denied out of five
                    ' selected gives "3 column(s) not allocated".
                    countRejectedDueToPermission += 1
                End If
            Next
            SetupSortOrder()
            GridSortOrderAvailableColumns.grdSearch.MoveToNearestRow(i)
            If countRejectedDueToPermission > 0 Then
                CCCMessagePresentation.ShowMessage(countRejectedDueToPermission & " column(s) not allocated as you don't have permissions to view these columns", "At Least 1 Column not Allocated", Me, ctlAllocColumns, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If
        Else
            ' The sort grid's selected row number is saved before removal so the cursor can be
            ' moved back near it once the grid is rebound.
            Dim i As Integer = grdSortOrder.SelectedRowNumber
            For Each _SortOrderRow As CCC_DataView_SortOrderExpressionRow In grdSortOrder.SelectedRows
                DataSet.SortOrders.RemoveRow(_SortOrderRow)
            Next
            SetupSortOrder()
            CCCJanusGridExLibrary.MoveToNearestRow(grdSortOrder.DataGrid, i)
        End If
    End Sub

    ''' <summary>
    ''' Reuses the allocate path by building args with AllocateSelectedRow, so a double-click acts
    ''' exactly like the allocate button on the current picker selection.
    ''' </summary>
    Private Sub GridSortOrderAvailableColumns_ColumnDoubleClicked(sender As Object, e As EventArgs) Handles GridSortOrderAvailableColumns.ColumnDoubleClicked
        Dim CCCAllocateUnallocateEventArgs As New CCCAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs(CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow)
        Me.ctlAllocSort_AllocateUnallocate(sender, CCCAllocateUnallocateEventArgs)
    End Sub

    ''' <summary>
    ''' Shift+F1 shows field information for the selected sort row's source column. The report
    ''' definition is tried first, and the data source definition is used only when there is no
    ''' report definition. Nothing is shown if the selected row is not a sort row or its column name
    ''' is not found.
    ''' </summary>
    Private Sub GridSortOrder_KeyDown(sender As Object, e As KeyEventArgs) Handles grdSortOrder.GridKeyDown
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            Dim DataRow = TryCast(grdSortOrder.SelectedRow, CCC_DataView_SortOrderExpressionRow)
            Dim DataSourceDataSet = DataSet.GetDataSourceDefinition
            Dim ReportDefinitionDataSet = DataSet.GetReportDefinition
            If DataRow IsNot Nothing AndAlso ReportDefinitionDataSet IsNot Nothing Then 'is actually a report
                Dim SourceColumn = ReportDefinitionDataSet.FindByColumnName(DataRow.DataSourceColumnName)
                If SourceColumn IsNot Nothing Then
                    CCCMessagePresentation.ShowFieldInfo(grdSortOrder, DataRow.Caption, , , SourceColumn)
                End If
            ElseIf DataRow IsNot Nothing AndAlso DataSourceDataSet IsNot Nothing Then
                Dim SourceColumn = DataSourceDataSet.FindByColumnName(DataRow.DataSourceColumnName)
                If SourceColumn IsNot Nothing Then
                    CCCMessagePresentation.ShowFieldInfo(grdSortOrder, DataRow.Caption, , , SourceColumn)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Browsing conditions is allowed exactly when the grid may reload data. Subclasses can
    ''' override this.
    ''' </summary>
    Protected Overridable Function GetShouldAllowConditionalFormattingConditionBrowse() As Boolean
        Return m_GridAllowReloadData
    End Function

    ''' <summary>
    ''' The panel is given the DataSet only when conditional formatting is allowed; otherwise it is
    ''' left without a view.
    ''' </summary>
    Protected Overridable Sub SetupConditionalFormatting()
        If m_AllowConditionalFormatting = True Then
            FensalixDataViewSettings_ConditionalFormattingPanel1.MyDataView = DataSet
        End If
    End Sub

    ''' <summary>
    ''' Any edit inside the conditional-formatting panel counts as an edit of the whole form.
    ''' </summary>
    Private Sub CccDataViewSettings_ConditionalFormattingPanel1_EditedView(sender As Object, e As EventArgs) Handles FensalixDataViewSettings_ConditionalFormattingPanel1.EditedView
        SetAsEdited()
    End Sub

    ''' <summary>
    ''' After the base class sizes and places the form, a child form of this same type is offset 50
    ''' pixels down and right, so a second settings window does not sit exactly on top of this one.
    ''' Exceptions from moving it are swallowed so that positioning cannot stop the form from
    ''' opening.
    ''' </summary>
    Protected Friend Overrides Sub SizeAndPositionChildForm(ChildFormToOpen As Form, frmMDICallingForm As CCCbaseForm)
        MyBase.SizeAndPositionChildForm(ChildFormToOpen, frmMDICallingForm)
        'cascade the form
        If ChildFormToOpen.GetType Is Me.GetType Then
            Try
                ChildFormToOpen.Top += 50
                ChildFormToOpen.Left += 50
            Catch ex As Exception

            End Try
        End If
    End Sub


    ''' <summary>
    ''' The OK button's name, description and enabled state depend on the selected tab, so they are
    ''' recomputed on every tab change.
    ''' </summary>
    Private Sub TabControl_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles TabControl.SelectedTabChanged
        UpdateOKButton()
    End Sub

    ''' <summary>
    ''' Picks the permission set by ownership option. Shared views and someone else's views need
    ''' both user-level and shared-level rights. My views need only user-level rights. When none of
    ''' the three is checked (the system view), user-level rights plus a development environment are
    ''' needed. For example, saving a shared view as new needs Add on _CCC_DataView and shared-views
    ''' Add.
    ''' </summary>
    Protected Friend Overridable Function GetCanSave() As Boolean
        If optViewSettingsShared.Checked = True Then
            Return GetCanSaveForUser() AndAlso GetCanSaveShared()
        ElseIf optViewSettingsMy.Checked = True Then
            Return GetCanSaveForUser()
        ElseIf optViewSettingsSomeoneElse.Checked = True Then
            Return GetCanSaveForUser() AndAlso GetCanSaveShared()
        Else
            Return GetCanSaveForUser() AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment
        End If
    End Function

    ''' <summary>
    ''' Checks the current user's Add and Edit rights on the _CCC_DataView data source. Overwriting
    ''' the current view needs Edit, saving as new needs Add, and with neither option checked the
    ''' result is False.
    ''' </summary>
    Protected Friend Overridable Function GetCanSaveForUser() As Boolean
        Dim CanCreateNewView = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName, "_CCC_DataView", "Add", PermissionObjectType.DataSource, False)
        Dim CanEditOwnExistingView = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName, "_CCC_DataView", "Edit", PermissionObjectType.DataSource, False)
        If optViewSaveCurrent.Checked = True AndAlso CanEditOwnExistingView = True Then
            Return True
        ElseIf optViewSaveNew.Checked = True AndAlso CanCreateNewView = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same save-option mapping as GetCanSaveForUser, but against the shared-view Add and Edit
    ''' permissions exposed by CCC_DataViewDataTable.
    ''' </summary>
    Protected Friend Overridable Function GetCanSaveShared() As Boolean
        Dim CanCreateNewView = CCC_DataViewDataTable.DoesUserHavePermissionForSharedViewsAdd
        Dim CanEditOwnExistingView = CCC_DataViewDataTable.DoesUserHavePermissionForSharedViewsEdit
        If optViewSaveCurrent.Checked = True AndAlso CanEditOwnExistingView = True Then
            Return True
        ElseIf optViewSaveNew.Checked = True AndAlso CanCreateNewView = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Appended to the OK command descriptions when set. Len returns 0 for Nothing, so an unset
    ''' value just leaves the owner out of the text.
    ''' </summary>
    Public Property NameOfViewOwner As String

    ''' <summary>
    ''' There are three states. On the views tab the button is "Apply Selected" and always enabled.
    ''' When saving to the database it is "Save View", enabled only if GetCanSave passes, with a
    ''' tooltip naming the missing permission. Otherwise it is "Apply Changes". SetProperties at the
    ''' end pushes these values to the toolbar button.
    ''' </summary>
    Protected Friend Overridable Sub UpdateOKButton()
        If pagViews.Selected = True Then
            Dim Advice = "Load selected Data View from the database and apply it"
            If Len(NameOfViewOwner) > 0 Then
                Advice += " to the " & NameOfViewOwner
            End If
            OKCommand.CommandDescription = Advice & "."
            OKCommand.CommandName = "Apply Selected"
            OKCommand.IsEnabled = True
            FensalixTooltipOKInfo.Tooltip = ""
        Else
            If SavesChangesToDatabase Then
                Dim Advice = "Save Current edited Data View Definition to the Database"
                If Len(NameOfViewOwner) > 0 Then
                    Advice += ". Also apply it to the " & NameOfViewOwner
                End If
                OKCommand.CommandDescription = Advice & "."
                OKCommand.CommandName = "Save View"
                If GetCanSave() = True Then
                    OKCommand.IsEnabled = True
                    FensalixTooltipOKInfo.Tooltip = ""
                Else
                    OKCommand.IsEnabled = False
                    Dim Context As String = ""
                    ' Shared and someone else's views are both reported as "Shared" because
                    ' GetCanSave checks shared permissions for both. The system view falls into
                    ' the "My" wording.
                    If optViewSettingsShared.Checked = True OrElse optViewSettingsSomeoneElse.Checked = True Then
                        Context = "Shared"
                    Else
                        Context = "My"
                    End If
                    ' The wording follows the permission GetCanSave checked: Edit when overwriting
                    ' the current view, Create New when saving as a new one.
                    If optViewSaveCurrent.Checked = True Then
                        FensalixTooltipOKInfo.Tooltip = "You do not have permission to be able to Edit '" & Context & " Saved Views'"
                    Else
                        FensalixTooltipOKInfo.Tooltip = "You do not have permission to be able to Create New '" & Context & " Saved Views'"
                    End If
                End If
            Else
                Dim Advice = "Apply current Data View with any changes to the View"
                If Len(NameOfViewOwner) > 0 Then
                    Advice += " for " & NameOfViewOwner
                End If
                OKCommand.CommandDescription = Advice & "."
                OKCommand.CommandName = "Apply Changes"
                OKCommand.IsEnabled = True
                FensalixTooltipOKInfo.Tooltip = ""
            End If
        End If
        Me.DetailsToolbar.OKButton.SetProperties()
    End Sub



    ''' <summary>
    ''' True when the details tab is selected, when the form cannot write back to the view data set,
    ''' or when saving on close is set. Only when none of these holds are edits merged back into the
    ''' original DataSet without a database save.
    ''' </summary>
    Public Overrides ReadOnly Property SavesChangesToDatabase As Boolean
        Get
            Dim _SavesChangesToDatabase As Boolean
            If pagViewSettingDetails.Selected = True OrElse _
                    Not CanSaveBackToViewDataSet OrElse _
                    m_blnSaveDataViewOnClose = True Then
                _SavesChangesToDatabase = True
            Else
                _SavesChangesToDatabase = False
            End If
            Return _SavesChangesToDatabase
        End Get
    End Property

    ''' <summary>
    ''' Cancelling up front stops the default OK handling, so this method alone performs the apply
    ''' or save and closes the form.
    ''' </summary>
    Protected Overrides Sub OnOKCommandExecuting(e As CCCCommandCancelEventArgs)
        e.Cancel = True
        If pagViews.Selected = True Then
            ApplySelectedView()
        Else
            ' Rules from the advanced data source copy join the form's rules.
            ' CheckValidationRulesWithUser returns the list after showing it to the user, and
            ' nothing is saved unless every rule is valid.
            Dim BrokenRules = ValidateForm()
            If EditableCopyOfViewAdvancedDataSource IsNot Nothing Then
                BrokenRules.AppendRules(EditableCopyOfViewAdvancedDataSource.Validate)
            End If
            BrokenRules = CCCMessagePresentation.CheckValidationRulesWithUser(BrokenRules, "Data View Settings Screen", "Data View Settings", Me, Me.DetailsToolbar.OKButton)
            If BrokenRules.IsAllValid Then
                'SAVE THE DATAVIEW DEFINITON To THE DATABASE or back to the original screen
                DataSet.Columns.RecalculateColumnOrder(True)
                If SavesChangesToDatabase Then
                    ' SaveDataView returns the saved view's key, or Nothing when the save was
                    ' cancelled. On Nothing the form stays open.
                    Dim SaveAsGettingNewPK = SaveDataView()
                    If SaveAsGettingNewPK IsNot Nothing Then 'not cancelled
                        ' Storing the returned key in DataViewID lets the reopened screen and the
                        ' navigator below find the saved row.
                        DataRow.DataViewID = SaveAsGettingNewPK
                        DialogResult = DialogResult.OK 'this reopens the screen with new data
                        Close(True)
                        ' The navigator reloads its list first so that FindRow can locate a row
                        ' that may have just been created.
                        If DataGridNavigator IsNot Nothing Then
                            DataGridNavigator.ReloadListToShowChangedData()
                            DataGridNavigator.FindRow(SaveAsGettingNewPK, True, True)
                        End If
                    End If
                Else 'should only occur for report
                    ' On this path the edits are merged into the original DataSet instead of being
                    ' saved to the database.
                    WriteViewDefinition()
                    DialogResult = DialogResult.OK 'this closes the Data View Settings form to go back to the Report Printing or Export Form
                    Close(True)
                End If
                OnOKCommandExecuted(New CCCCommandEventArgs(e.Command))
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetupViewSettingDetails_Write runs first so validation sees the final owner, shared, fixed
    ''' and context values. When saving, the full set of checks runs; otherwise only
    ''' ValidateDataView runs, with its fourth argument False. Each later stage runs only if all
    ''' earlier rules were valid, so the user sees the rules of the first stage that fails.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        SetupViewSettingDetails_Write()
        Dim ReturnBreakingRules As New CCCBrokenRulesList
        CCCMessagePresentation.RemoveAnyMessages()
        Dim SaveColumns As Boolean = SavesChangesToDatabase
        If SaveColumns = True Then
            ReturnBreakingRules.AppendRules(Me.EnsureDataBindingsAreWritten)
            ReturnBreakingRules.AppendRules(Me.ValidateIsRequiredFieldOverride)
            ReturnBreakingRules.AppendRules(CCCDataViewValidationLibrary.ValidateDataView(m_GridAllowReloadData AndAlso NeedsToValidateSQL(), DataSet, True, True, m_AllowColumnSelection, m_GridAllowReloadData, ReportViewBelongsTo))
            ' A shared view with no group permissions gets a warning-level rule whose note depends
            ' on whether the user holds AllowAccessToAllSharedDataViews.
            If optViewSettingsShared.Checked AndAlso m_dstViewPermissions.GroupObjectAction.Select.Count = 0 Then
                Dim s = "Warning: The Shared View has no permissions allocated to it."
                If CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName, "AllowAccessToAllSharedDataViews", "Allow", "Action", True) Then
                    s += vbCrLf & "NOTE: You have the AllowAccessToAllSharedDataViews permission so you will be able to select or open and edit this view but other users without that special permission will not."
                Else
                    s += vbCrLf & "NOTE: You don't have the AllowAccessToAllSharedDataViews permission so you won't be able to select or open and edit this view."
                End If
                ReturnBreakingRules.Add(s, Enforcementlevel.WarningEnforcement)
            End If
            If ReturnBreakingRules.IsAllValid Then
                ReturnBreakingRules.AppendRules(CCCDataViewValidationLibrary.ValidateMainRow(DataRow))
            End If
        Else
            ReturnBreakingRules.AppendRules(CCCDataViewValidationLibrary.ValidateDataView(m_GridAllowReloadData AndAlso NeedsToValidateSQL(), DataSet, True, False, m_AllowColumnSelection, m_GridAllowReloadData, ReportViewBelongsTo))
        End If
        If ReturnBreakingRules.IsAllValid Then
            ' The row-level ValidateRow and EndEdit run only on the saving path. DataSet.Validate
            ' then runs on both paths if everything is still valid.
            DataRow.Table.SetValidationAsDone()
            If SaveColumns = True Then
                ReturnBreakingRules.AppendRules(DataRow.Table.ValidateRow(DataRow, GetColumnsNotToReload))
                DataRow.EndEdit()
            End If
            If ReturnBreakingRules.IsAllValid Then
                ReturnBreakingRules.AppendRules(DataSet.Validate(False, DataRow))
            End If
        End If
        Return ReturnBreakingRules
    End Function

    ''' <summary>
    ''' Replaces the contents of the original DataSet with the accepted edits. A backup copy is
    ''' taken first, and if the merge throws, the original is cleared, refilled from the backup and
    ''' the exception rethrown, so a failed merge leaves it as it was rather than empty. The
    ''' advanced data source copy goes through the same steps.
    ''' </summary>
    Protected Overridable Sub WriteViewDefinition()
        Dim OriginalDataSet = TryCast(DataSet.OriginalDataSet, CCCDataViewDataSet)
        Dim BackupOfOriginalDataSet = OriginalDataSet.Copy()
        OriginalDataSet.Clear()
        Try
            ' Changes are accepted before merging, so the rows merged into the original carry no
            ' pending changes.
            DataSet.AcceptChanges()
            OriginalDataSet.Merge(DataSet)
        Catch ex As Exception
            OriginalDataSet.Clear()
            OriginalDataSet.Merge(BackupOfOriginalDataSet)
            Throw
        End Try
        'only report has a current view with a current chlid view if its details are ok
        Dim ColumnChanges = DataSet.Columns.HasChanges
        Dim FilterChanges = DataSet.Filters.HasChanges
        Dim CriteriaChanges = DataSet.Criteria.HasChanges
        Dim SortChanges = DataSet.SortOrders.HasChanges
        Dim FormatChanges = DataSet.Formats.HasChanges
        If EditableCopyOfViewAdvancedDataSource IsNot Nothing Then
            OriginalDataSet = TryCast(EditableCopyOfViewAdvancedDataSource.OriginalDataSet, CCCDataViewDataSet)
            BackupOfOriginalDataSet = OriginalDataSet.Copy()
            OriginalDataSet.Clear()
            Try
                EditableCopyOfViewAdvancedDataSource.AcceptChanges()
                OriginalDataSet.Merge(EditableCopyOfViewAdvancedDataSource)
            Catch ex As Exception
                OriginalDataSet.Clear()
                OriginalDataSet.Merge(BackupOfOriginalDataSet)
                Throw
            End Try
        End If

        ' After both merges, OnDataViewChanged is raised with IsForReport. ViewPicker, if present,
        ' then receives the change flags, marked as customised.
        OnDataViewChanged(IsForReport)

        Dim e As New CCCDataViewChangedEventArgs(ColumnChanges, FilterChanges, CriteriaChanges, SortChanges, FormatChanges)
        e.IsCustomised = True
        If ViewPicker IsNot Nothing Then
            ViewPicker.OnDataViewChanged(e)
        End If
    End Sub

    ''' <summary>
    ''' Maps DataRow onto the radio buttons. A view owned by the system user ID is shown as shared,
    ''' or as the system view when it is fixed in a development environment. A view owned by the
    ''' current user is My, and any other owner is someone else. The system view option is shown and
    ''' enabled only in a development environment.
    ''' </summary>
    Protected Friend Overridable Sub SetupViewSettingDetails_Read()
        'set Development Environment Shared View to the system default values
        Dim IsDevelopmentEnvironment = CCCEnvironmentLibrary.IsDevelopmentEnvironment
        optSystemView.Enabled = IsDevelopmentEnvironment
        optSystemView.Visible = IsDevelopmentEnvironment
        Dim CanEditSharedViews = CCC_DataViewDataTable.DoesUserHavePermissionForSharedViewsEdit

        If DataRow.SystemUserID = CCC_SystemUserDataTable.SystemUserID Then
            If IsDevelopmentEnvironment Then
                If DataRow.IsFixed Then
                    optSystemView.Checked = True
                    ' Jumps past the shared assignment so the system view option stays checked.
                    GoTo Step2
                End If
            End If
            optViewSettingsShared.Checked = True
        ElseIf DataRow.SystemUserID = CCC_SystemUserDataTable.CurrentSystemUserID Then
            optViewSettingsMy.Checked = True
        Else
            optViewSettingsSomeoneElse.Checked = True
        End If
Step2:
        m_strPreviousDataViewName = DataRow.DataViewName
        m_blnPreviousIsMyDefaultView = DataRow.IsMyDefaultView
        m_blnPreviousIsSharedDefaultView = DataRow.IsSharedDefaultView
        ' Overwriting is allowed only for a saved view that is not fixed outside development and
        ' not system-owned without shared-edit rights. For example, a saved system-owned view
        ' opened by a user without shared-edit rights forces Save New and My view.
        Dim AbleToEditFlag As Boolean
        If DataRow.IsSavedView.GetValueOrDefault = False Then
            AbleToEditFlag = False
        Else
            If DataRow.IsFixed AndAlso Not IsDevelopmentEnvironment Then
                AbleToEditFlag = False
            Else
                If DataRow.SystemUserID = CCC_SystemUserDataTable.SystemUserID AndAlso CanEditSharedViews = False Then
                    AbleToEditFlag = False
                Else
                    AbleToEditFlag = True
                End If
            End If
        End If
        If AbleToEditFlag = True Then
            optViewSaveCurrent.Enabled = True
            optViewSaveCurrent.Checked = True
        Else
            If m_AllowSavingViews Then
                DataRow.DataViewName = "" ''clears it if not allowed User to save any views Development Fix for BUG 5322
            End If
            optViewSaveCurrent.Enabled = False
            optViewSaveNew.Checked = True
            optViewSettingsMy.Checked = True
        End If

        ' A view that was never saved takes the screen's context name, if there is one.
        If DataRow.IsSavedView.GetValueOrDefault = False AndAlso Len(m_ContextName) > 0 Then
            DataRow.ViewContext = m_ContextName
        End If
        ' Each save option is a bit flag tested with And. Current-screen-only is chosen when the
        ' view has a context and that option is allowed. Otherwise all screens is chosen if
        ' allowed, and current screen is the fallback.
        Dim AllScreens = ((DataViewSaveOptions And VallaDor.DataViewSaveOptions.SaveForAllScreens) = VallaDor.DataViewSaveOptions.SaveForAllScreens)
        Dim CurrentScreenOnly = ((DataViewSaveOptions And VallaDor.DataViewSaveOptions.SaveForCurrentScreen) = VallaDor.DataViewSaveOptions.SaveForCurrentScreen)
        If Len(DataRow.ViewContext) > 0 AndAlso CurrentScreenOnly Then
            optContextCurrentScreenOnly.Checked = True
        Else
            If AllScreens Then
                optContextAllScreens.Checked = True
            Else
                optContextCurrentScreenOnly.Checked = True
            End If
        End If
        'keep this setup code to this occasion because the screen name is not available in the data view validation routine 
        'and if that routine used the DataRow.ViewContext property instead of DataSet.ScreenName then whenever the DataSet ScreenName was on another screen
        'other error messages would be disabled e.g. dynamic reportview context and system reports.
        'in other words UI control setup and defaults only occur when there is a UI or user.
        Dim CurrentScreenDescription = GetCurrentScreenDescription()
        If Len(CurrentScreenDescription) > 0 Then
            CurrentScreenDescription = "Current Screen: " & CurrentScreenDescription
        End If
        CurrentScreenFensalixTooltip.Tooltip = CurrentScreenDescription
        UpdateContext()
        UpdateNewCurrentOptions()
        ' The user-name lookup is built on a fresh system user table with a default data view,
        ' keyed by SystemUserID.
        Dim UserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)(Me)
        Dim DefaultDataSet = CCCDataViewDataSet.CreateDataViewDefault(UserDataTable, True)
        Dim l As New CCCLookup(UserDataTable, DefaultDataSet, UserDataTable.SystemUserIDColumn)
        UserNameFensalixField.Lookup = l
        'Add User Defined Screen if contextname exists and is not in the system screen table
        Dim ScreenDT = TryCast(ViewContextFensalixField.Lookup.DataTable, CCC_ScreenDataTable)
        ' Adds a screen row for a context name missing from the screen lookup table, so the
        ' context field can show a user-defined screen.
        If ScreenDT IsNot Nothing AndAlso Len(m_ContextName) > 0 Then
            Dim ScreenForContextName = (From r In ScreenDT.Select Where r.ScreenName = m_ContextName).FirstOrDefault
            If ScreenForContextName Is Nothing Then
                ScreenDT.AddRow(m_ContextName, DataRow.DataSourceID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reverse of SetupViewSettingDetails_Read. My view stamps the current user as owner and
    ''' clears fixed and shared, and it clears IsSavedView when the row was owned by the system user
    ''' ID and the user cannot add shared views. Someone else takes the owner from the user-name
    ''' field. Otherwise the view is shared and owned by the system user, and it is fixed only when
    ''' the system option is both checked and visible.
    ''' </summary>
    Protected Friend Overridable Sub SetupViewSettingDetails_Write()
        If optViewSettingsMy.Checked Then
            Dim IsAlreadyMyView = DataRow.SystemUserID = CCC_SystemUserDataTable.SystemUserID
            Dim CanCreateSharedView = CCC_DataViewDataTable.DoesUserHavePermissionForSharedViewsAdd
            DataRow.UserName = CCCAuthenticationLibrary.GetCurrentUserName
            DataRow.SystemUserID = CCC_SystemUserDataTable.CurrentSystemUserID
            DataRow.IsFixed = False
            DataRow.IsSharedView = False
            If IsAlreadyMyView AndAlso Not CanCreateSharedView Then
                DataRow.IsSavedView = False
            End If
        ElseIf optViewSettingsSomeoneElse.Checked Then
            DataRow.SystemUserID = CCCDataTypeConverter.Convert(Of Guid)(UserNameFensalixField.Value)
            DataRow.IsFixed = False
            DataRow.IsSharedView = False
        Else
            DataRow.UserName = CCC_SystemUserDataTable.SystemUserName
            DataRow.SystemUserID = CCC_SystemUserDataTable.SystemUserID
            DataRow.IsSharedView = True
            If optSystemView.Checked AndAlso optSystemView.Visible = True Then
                DataRow.IsFixed = True
            Else
                DataRow.IsFixed = False
            End If
        End If
        ' All screens is stored as an empty ViewContext; current screen keeps whatever context the
        ' row already has.
        If optContextAllScreens.Checked Then
            DataRow.ViewContext = "" 'CCC_DataViewDataSet.DEFAULTCONTEXTNAME revised for BUG 3920
        End If
        ' The main view records the advanced copy's DataViewID, and the copy is named after the
        ' main view with a trailing underscore, for example "Sales" becomes "Sales_".
        If EditableCopyOfViewAdvancedDataSource IsNot Nothing Then
            DataSet.GetMainDataViewRow.LinkedDataSourceDataViewID = EditableCopyOfViewAdvancedDataSource.GetMainDataViewRow.DataViewID
            EditableCopyOfViewAdvancedDataSource.GetMainDataViewRow.DataViewName = DataSet.GetMainDataViewRow.DataViewName & "_"
        End If
    End Sub

End Class
